// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListOptionsBehavior. Editable lets the user
// edit a node's text (its first visible column); the rest is remembered.
using System;

namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsBehavior
    {
        private readonly Action changed;
        private bool editable = true;

        internal TreeListOptionsBehavior(Action changed)
        {
            this.changed = changed;
        }

        public bool Editable
        {
            get { return editable; }
            set { editable = value; changed(); }
        }

        public bool AutoNodeHeight { get; set; } = true;
        public bool DragNodes { get; set; }
        public bool AllowIncrementalSearch { get; set; }
    }
}
