// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListOptionsView. Expand buttons, root lines,
// and tree lines show in the TreeView; the rest is remembered.
using System;

namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsView
    {
        private readonly Action changed;
        private bool showButtons = true;
        private bool showRoot = true;
        private LineStyle treeLineStyle = LineStyle.Percent50;

        internal TreeListOptionsView(Action changed)
        {
            this.changed = changed;
        }

        public bool ShowButtons
        {
            get { return showButtons; }
            set { showButtons = value; changed(); }
        }

        public bool ShowRoot
        {
            get { return showRoot; }
            set { showRoot = value; changed(); }
        }

        public LineStyle TreeLineStyle
        {
            get { return treeLineStyle; }
            set { treeLineStyle = value; changed(); }
        }

        /// <summary>
        /// These flags change nothing drawn in this stub, whereas DevExpress shows or hides the row
        /// indicator, grid lines and column headers with them.
        /// </summary>
        public bool ShowIndicator { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowColumns { get; set; } = true;
        public bool AutoWidth { get; set; } = true;
        public bool ShowIndentAsRowStyle { get; set; }
        public TreeListBestFitNodes BestFitNodes { get; set; }
    }
}
