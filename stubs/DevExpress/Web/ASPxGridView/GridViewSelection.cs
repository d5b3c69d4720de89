// Stand-in for the DevExpress ASP.NET suite (not served by any registry): GridViewSelection.
using System.Collections.Generic;

namespace DevExpress.Web.ASPxGridView
{
    /// <summary>The selected rows of a grid, by visible index, in the order they were selected.</summary>
    public class GridViewSelection
    {
        readonly ASPxGridView grid;
        readonly List<int> rows = new List<int>();

        internal GridViewSelection(ASPxGridView grid)
        {
            this.grid = grid;
        }

        public int Count { get { return rows.Count; } }

        internal IList<int> SelectedRows { get { return rows.AsReadOnly(); } }

        public void SelectRow(int visibleIndex)
        {
            if (grid.SettingsBehavior.AllowSelectSingleRowOnly)
                rows.Clear();
            if (!rows.Contains(visibleIndex))
                rows.Add(visibleIndex);
        }

        public void UnselectRow(int visibleIndex)
        {
            rows.Remove(visibleIndex);
        }

        public bool IsRowSelected(int visibleIndex)
        {
            return rows.Contains(visibleIndex);
        }
    }
}
