// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridLookup.
using DevExpress.Web.ASPxEditors;
using DevExpress.Web.ASPxGridLookup.Internal;

namespace DevExpress.Web.ASPxGridLookup
{
    /// <summary>A drop-down editor that picks rows from the grid it embeds.</summary>
    public class ASPxGridLookup : ASPxEditBase
    {
        public ASPxGridLookup()
        {
            GridView = new GridViewWrapper();
            AssingNewExpressionCreatorToGridView(GridView);
        }

        public GridViewWrapper GridView { get; }

        /// <summary>Single lets the grid keep one selected row (a selection of more keeps the last one).</summary>
        public void SetGridViewSelectionMode(GridLookupSelectionMode mode)
        {
            bool single = mode == GridLookupSelectionMode.Single;
            GridView.SettingsBehavior.AllowSelectSingleRowOnly = single;
            if (single && GridView.Selection.Count > 1)
                GridView.Selection.SelectRow(GridView.Selection.SelectedRows[GridView.Selection.Count - 1]);
        }

        /// <summary>Gives the grid a filter expression creator for the incremental filtering mode now set in Properties.</summary>
        public void AssingNewExpressionCreatorToGridView(GridViewWrapper gridView)
        {
            var mode = IncrementalFilteringMode.None;
            if (Properties != null)
                mode = (IncrementalFilteringMode)Properties.GetEnumProperty("IncrementalFilteringMode", IncrementalFilteringMode.None);
            gridView.FilterExpressionCreator = new FilterExpressionCreator(gridView, mode);
        }
    }
}
