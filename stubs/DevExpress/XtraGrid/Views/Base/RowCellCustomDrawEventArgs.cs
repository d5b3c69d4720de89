// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs.
using System;
using System.Drawing;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base
{
    public class RowCellCustomDrawEventArgs : EventArgs
    {
        /// <summary>
        /// cellValue is ignored in this stub, while DevExpress exposes it as CellValue.
        /// </summary>
        public RowCellCustomDrawEventArgs(Graphics graphics, Rectangle bounds, AppearanceObject appearance, int rowHandle, GridColumn column, object cellValue, string displayText)
        {
            Graphics = graphics;
            Bounds = bounds;
            Appearance = appearance;
            RowHandle = rowHandle;
            Column = column;
            DisplayText = displayText;
        }

        public Graphics Graphics { get; private set; }
        public Rectangle Bounds { get; private set; }
        public AppearanceObject Appearance { get; private set; }
        public int RowHandle { get; private set; }
        public GridColumn Column { get; private set; }
        public string DisplayText { get; set; }
        public bool Handled { get; set; }

        // Drawing helpers on the cell's graphics.
        public GraphicsCache Cache
        {
            get
            {
                if (cache == null) cache = new GraphicsCache(Graphics);
                return cache;
            }
        }

        private GraphicsCache cache;

        internal void Done()
        {
            if (cache != null) cache.Dispose();
            cache = null;
        }
    }
}
