// Stand-in for the DevExpress WinForms suite (not served by any registry): ColumnSortOrder.
namespace DevExpress.Data
{
    public enum ColumnSortOrder { None = 0, Ascending = 1, Descending = 2 }
}
