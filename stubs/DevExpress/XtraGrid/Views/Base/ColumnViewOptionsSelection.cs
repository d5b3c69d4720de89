// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ColumnViewOptionsSelection. MultiSelect
// lets several rows be selected; the appearance switches are remembered.
using System;

namespace DevExpress.XtraGrid.Views.Base
{
    public class ColumnViewOptionsSelection
    {
        private readonly Action changed;
        private bool multiSelect;

        internal ColumnViewOptionsSelection(Action changed)
        {
            this.changed = changed;
        }

        public bool MultiSelect
        {
            get { return multiSelect; }
            set { multiSelect = value; changed(); }
        }

        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
        public bool InvertSelection { get; set; }
        public bool UseIndicatorForSelection { get; set; } = true;
    }
}
