// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ColumnViewOptionsBehavior. Editable and
// ReadOnly decide whether the grid's cells can be edited; the rest is remembered.
using System;
using DevExpress.Utils;

namespace DevExpress.XtraGrid.Views.Base
{
    public class ColumnViewOptionsBehavior
    {
        private readonly Action changed;
        private bool editable = true;
        private bool readOnly;

        internal ColumnViewOptionsBehavior(Action changed)
        {
            this.changed = changed;
        }

        public bool Editable
        {
            get { return editable; }
            set { editable = value; changed(); }
        }

        public bool ReadOnly
        {
            get { return readOnly; }
            set { readOnly = value; changed(); }
        }

        /// <summary>
        /// AutoPopulateColumns is internal in this stub, while DevExpress makes it public.
        /// </summary>
        internal bool AutoPopulateColumns { get; set; } = true;
        public bool AllowIncrementalSearch { get; set; }
        public DefaultBoolean AllowAddRows { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowDeleteRows { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowFixedGroups { get; set; } = DefaultBoolean.Default;
        public bool FocusLeaveOnTab { get; set; }
        public EditorShowMode EditorShowMode { get; set; }
        public ScrollVisibility ScrollVisibility { get; set; } = ScrollVisibility.Auto;
    }
}
