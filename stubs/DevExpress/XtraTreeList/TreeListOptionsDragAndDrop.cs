// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListOptionsDragAndDrop. A DragNodesMode other
// than None makes the tree a drop target for dragged nodes (and other data); the rest is remembered.
using System;

namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsDragAndDrop
    {
        private readonly Action changed;
        private DragNodesMode dragNodesMode;

        internal TreeListOptionsDragAndDrop(Action changed)
        {
            this.changed = changed;
        }

        public bool ExpandNodeOnDrag { get; set; } = true;

        public DragNodesMode DragNodesMode
        {
            get { return dragNodesMode; }
            set { dragNodesMode = value; changed(); }
        }
    }
}
