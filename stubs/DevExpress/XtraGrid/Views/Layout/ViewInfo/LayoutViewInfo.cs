// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewInfo, what a layout
// view shows right now.
namespace DevExpress.XtraGrid.Views.Layout.ViewInfo
{
    public class LayoutViewInfo
    {
        private readonly LayoutView view;

        internal LayoutViewInfo(LayoutView view)
        {
            this.view = view;
        }

        public LayoutView View
        {
            get { return view; }
        }
    }
}
