// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs.
using System;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base
{
    public class CustomColumnDataEventArgs : EventArgs
    {
        public CustomColumnDataEventArgs(GridColumn column, int listSourceRowIndex, object row, object value, bool isGetData)
        {
            Column = column;
            ListSourceRowIndex = listSourceRowIndex;
            Row = row;
            Value = value;
            IsGetData = isGetData;
        }

        public GridColumn Column { get; private set; }
        public int ListSourceRowIndex { get; private set; }
        public object Row { get; private set; }
        public object Value { get; set; }
        /// <summary>
        /// DevExpress also offers IsSetData; this stub has only IsGetData.
        /// </summary>
        public bool IsGetData { get; private set; }

    }
}
