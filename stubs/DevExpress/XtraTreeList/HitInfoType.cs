// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.HitInfoType.
namespace DevExpress.XtraTreeList
{
    public enum HitInfoType
    {
        None = 0,
        Empty = 1,
        Cell = 2,
        Button = 3,
        StateImage = 4,
        SelectImage = 5,
        RowIndent = 6,
        Row = 7,
        Column = 8,
        ColumnPanel = 9
    }
}
