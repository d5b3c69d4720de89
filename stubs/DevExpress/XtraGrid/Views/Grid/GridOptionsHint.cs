// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.GridOptionsHint; ShowCellHints shows a
// cell's full text as the DataGridView's cell tooltip.
using System;

namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridOptionsHint
    {
        private readonly Action changed;
        private bool showCellHints = true;

        internal GridOptionsHint(Action changed)
        {
            this.changed = changed;
        }

        public bool ShowCellHints
        {
            get { return showCellHints; }
            set { showCellHints = value; changed(); }
        }
    }
}
