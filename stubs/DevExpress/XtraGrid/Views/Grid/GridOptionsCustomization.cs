// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.GridOptionsCustomization. Sorting, column
// moving and column resizing are allowed or not in the DataGridView; the rest is remembered.
using System;
using DevExpress.Utils;

namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridOptionsCustomization
    {
        private readonly Action changed;
        private bool allowSort = true;
        private bool allowColumnMoving = true;
        private bool allowColumnResizing = true;

        internal GridOptionsCustomization(Action changed)
        {
            this.changed = changed;
        }

        public bool AllowSort
        {
            get { return allowSort; }
            set { allowSort = value; changed(); }
        }

        public bool AllowColumnMoving
        {
            get { return allowColumnMoving; }
            set { allowColumnMoving = value; changed(); }
        }

        public bool AllowColumnResizing
        {
            get { return allowColumnResizing; }
            set { allowColumnResizing = value; changed(); }
        }

        public bool AllowFilter { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
        public DefaultBoolean AllowMergedGrouping { get; set; } = DefaultBoolean.Default;
    }
}
