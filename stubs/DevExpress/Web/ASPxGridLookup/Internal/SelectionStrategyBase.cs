// Stand-in for the DevExpress ASP.NET suite (not served by any registry): SelectionStrategyBase.
using System.Linq;

namespace DevExpress.Web.ASPxGridLookup.Internal
{
    /// <summary>How a grid lookup's selection is kept: here, the embedded grid's selected rows.</summary>
    public class SelectionStrategyBase
    {
        readonly GridViewWrapper gridView;

        public SelectionStrategyBase(GridViewWrapper gridView)
        {
            this.gridView = gridView;
        }

        /// <summary>The selected rows' visible indexes as a JSON array, e.g. "[0,3]".</summary>
        public string GetSelectionStateJSON()
        {
            return "[" + string.Join(",", gridView.Selection.SelectedRows.Select(i => i.ToString(System.Globalization.CultureInfo.InvariantCulture))) + "]";
        }
    }
}
