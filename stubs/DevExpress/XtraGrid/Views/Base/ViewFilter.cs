// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ViewFilter, a view's active filter.
namespace DevExpress.XtraGrid.Views.Base
{
    public class ViewFilter
    {
        private readonly ColumnView view;

        internal ViewFilter(ColumnView view)
        {
            this.view = view;
        }

        // Removes the filter: every row shows again.
        public void Clear()
        {
            view.ActiveFilterString = string.Empty;
        }
    }
}
