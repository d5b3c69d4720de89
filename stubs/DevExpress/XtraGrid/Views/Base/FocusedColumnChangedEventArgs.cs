// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs.
using System;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base
{
    public class FocusedColumnChangedEventArgs : EventArgs
    {
        /// <summary>
        /// prevFocusedColumn is dropped here, while DevExpress exposes it as PrevFocusedColumn.
        /// </summary>
        public FocusedColumnChangedEventArgs(GridColumn prevFocusedColumn, GridColumn focusedColumn)
        {
            FocusedColumn = focusedColumn;
        }

        public GridColumn FocusedColumn { get; private set; }
    }
}
