// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs.
using System;
using DevExpress.Data;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base
{
    public class CustomColumnSortEventArgs : EventArgs
    {
        public CustomColumnSortEventArgs(GridColumn column, object value1, object value2, ColumnSortOrder sortOrder, object rowObject1, object rowObject2)
        {
            RowObject1 = rowObject1;
            RowObject2 = rowObject2;
            Column = column;
            Value1 = value1;
            Value2 = value2;
            SortOrder = sortOrder;
        }

        public GridColumn Column { get; private set; }
        public object Value1 { get; private set; }
        public object Value2 { get; private set; }
        public ColumnSortOrder SortOrder { get; private set; }
        /// <summary>
        /// DevExpress also passes ListSourceRowIndex1 and ListSourceRowIndex2; this stub does not.
        /// </summary>
        public object RowObject1 { get; private set; }
        public object RowObject2 { get; private set; }
        public int Result { get; set; }
        public bool Handled { get; set; }
    }
}
