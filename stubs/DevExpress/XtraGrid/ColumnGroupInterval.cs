// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.ColumnGroupInterval.
namespace DevExpress.XtraGrid
{
    public enum ColumnGroupInterval
    {
        Default = 0,
        Value = 1,
        Date = 2,
        DateMonth = 3,
        DateYear = 4,
        DateRange = 5,
        Alphabetical = 6,
        DisplayText = 7
    }
}
