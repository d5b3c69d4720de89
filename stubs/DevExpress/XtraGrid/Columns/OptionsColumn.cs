// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Columns.OptionsColumn, a grid column's options;
// editing, sorting, sizing and caption options show in the DataGridView, the rest is remembered.
using System;
using DevExpress.Utils;

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        private readonly Action changed;
        private bool allowEdit = true;
        private bool readOnly;
        private DefaultBoolean allowSort = DefaultBoolean.Default;
        private bool allowSize = true;
        private bool fixedWidth;
        private bool showCaption = true;

        internal OptionsColumn(Action changed)
        {
            this.changed = changed;
        }

        public bool AllowEdit
        {
            get { return allowEdit; }
            set { allowEdit = value; changed(); }
        }

        public bool ReadOnly
        {
            get { return readOnly; }
            set { readOnly = value; changed(); }
        }

        public DefaultBoolean AllowSort
        {
            get { return allowSort; }
            set { allowSort = value; changed(); }
        }

        public bool AllowSize
        {
            get { return allowSize; }
            set { allowSize = value; changed(); }
        }

        public bool FixedWidth
        {
            get { return fixedWidth; }
            set { fixedWidth = value; changed(); }
        }

        public bool ShowCaption
        {
            get { return showCaption; }
            set { showCaption = value; changed(); }
        }

        public bool AllowMove { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public DefaultBoolean AllowMerge { get; set; }
    }
}
