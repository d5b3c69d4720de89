// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewOptionsMultiRecordMode, (remembered only)
namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewOptionsMultiRecordMode
    {
        public ScrollBarOrientation MultiRowScrollBarOrientation { get; set; }
    }
}
