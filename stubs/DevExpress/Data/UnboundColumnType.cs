// Stand-in for the DevExpress WinForms suite (not served by any registry): UnboundColumnType.
namespace DevExpress.Data
{
    public enum UnboundColumnType { Bound = 0, Integer = 1, Decimal = 2, DateTime = 3, String = 4, Boolean = 5, Object = 6 }
}
