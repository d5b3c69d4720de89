// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewField, the layout item of a
// column's field inside a layout view's cards (size limits, padding, caption visibility; remembered).
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraLayout;

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewField : LayoutControlItem
    {
        /// <summary>A field the designer makes before it is bound to a column.</summary>
        public LayoutViewField()
        {
        }

        internal LayoutViewField(GridColumn column)
        {
            Column = column;
            Name = "layoutViewField_" + column.Name;
        }

        public GridColumn Column { get; private set; }
        public int EditorPreferredWidth { get; set; }
    }
}
