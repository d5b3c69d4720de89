// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.GridGroupSummaryItem, a group summary (remembered).
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid
{
    public class GridGroupSummaryItem
    {
        public DevExpress.Data.SummaryItemType SummaryType { get; set; }
        public string FieldName { get; set; }
        public string DisplayFormat { get; set; }
        public GridColumn ShowInGroupColumnFooter { get; set; }
        public object Tag { get; set; }
    }
}
