// Stand-in for the DevExpress ASP.NET suite (not served by any registry): FilterExpressionCreator.
using System.Linq;
using DevExpress.Web.ASPxEditors;

namespace DevExpress.Web.ASPxGridLookup.Internal
{
    /// <summary>Turns the text typed into a grid lookup into the grid's filter expression: each data column
    /// starts with (StartsWith) or contains (Contains) the text; None or empty text gives no filter.</summary>
    public class FilterExpressionCreator
    {
        readonly GridViewWrapper gridView;

        public FilterExpressionCreator(GridViewWrapper gridView, IncrementalFilteringMode mode)
        {
            this.gridView = gridView;
            Mode = mode;
        }

        public IncrementalFilteringMode Mode { get; }

        public string CreateFilterExpression(string text)
        {
            if (Mode == IncrementalFilteringMode.None || string.IsNullOrEmpty(text))
                return "";
            string value = "'" + text.Replace("'", "''") + "'";
            return string.Join(" Or ", gridView.DataColumns.Select(c => Mode + "([" + c.FieldName + "], " + value + ")"));
        }
    }
}
