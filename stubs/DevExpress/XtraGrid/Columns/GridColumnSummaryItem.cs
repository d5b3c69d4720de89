// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Columns.GridColumnSummaryItem, a column's total
// (sum, count, minimum, maximum or average of the rows shown), computed from the view's rows when read.
using System;
using System.Linq;
using DevExpress.Data;

namespace DevExpress.XtraGrid.Columns
{
    public class GridColumnSummaryItem
    {
        private readonly GridColumn column;

        internal GridColumnSummaryItem(GridColumn column)
        {
            this.column = column;
            SummaryType = SummaryItemType.None;
        }

        public SummaryItemType SummaryType { get; set; }
        public string DisplayFormat { get; set; }
        public string FieldName { get; set; }

        public void SetSummary(SummaryItemType summaryType, string displayFormat)
        {
            SummaryType = summaryType;
            DisplayFormat = displayFormat;
        }

        // The total over the view's rows now.
        internal object SummaryValue
        {
            get
            {
                // A Custom summary gives no value in this stub, unlike the suite, which asks the
                // view's CustomSummaryCalculate event for it.
                if (column.View == null || SummaryType == SummaryItemType.None || SummaryType == SummaryItemType.Custom) return null;
                string field = string.IsNullOrEmpty(FieldName) ? column.FieldName : FieldName;
                object[] values = Enumerable.Range(0, column.View.RowCount).Select(h => column.View.GetRowCellValue(h, field)).ToArray();
                if (SummaryType == SummaryItemType.Count) return values.Length;
                decimal[] numbers = values.Where(v => v != null && !(v is DBNull)).Select(v => Convert.ToDecimal(v)).ToArray();
                switch (SummaryType)
                {
                    case SummaryItemType.Sum: return numbers.Sum();
                    case SummaryItemType.Min: return numbers.Length == 0 ? (object)null : numbers.Min();
                    case SummaryItemType.Max: return numbers.Length == 0 ? (object)null : numbers.Max();
                    case SummaryItemType.Average: return numbers.Length == 0 ? (object)null : numbers.Average();
                    default: return null;
                }
            }
        }

        // The total as the display format writes it.
        public string SummaryText
        {
            get
            {
                object value = SummaryValue;
                if (value == null) return string.Empty;
                return string.IsNullOrEmpty(DisplayFormat) ? Convert.ToString(value) : string.Format(DisplayFormat, value);
            }
        }
    }
}
