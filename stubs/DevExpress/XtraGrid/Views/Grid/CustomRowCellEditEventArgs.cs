// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs.
using System;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Grid
{
    public class CustomRowCellEditEventArgs : EventArgs
    {
        public CustomRowCellEditEventArgs(int rowHandle, GridColumn column, RepositoryItem repositoryItem)
        {
            RowHandle = rowHandle;
            Column = column;
            RepositoryItem = repositoryItem;
        }

        public int RowHandle { get; private set; }
        public GridColumn Column { get; private set; }
        /// <summary>
        /// DevExpress also passes the cell's CellValue with this event; this stub does not.
        /// </summary>
        public RepositoryItem RepositoryItem { get; set; }
    }
}
