// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.CellMergeEventArgs.
using System;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Grid
{
    public class CellMergeEventArgs : EventArgs
    {
        public CellMergeEventArgs(int rowHandle1, int rowHandle2, GridColumn column)
        {
            RowHandle1 = rowHandle1;
            RowHandle2 = rowHandle2;
            Column = column;
        }

        public int RowHandle1 { get; private set; }
        public int RowHandle2 { get; private set; }
        /// <summary>
        /// DevExpress also gives CellValue1 and CellValue2; this stub does not.
        /// </summary>
        public GridColumn Column { get; private set; }
        public bool Merge { get; set; }
        public bool Handled { get; set; }
    }
}
