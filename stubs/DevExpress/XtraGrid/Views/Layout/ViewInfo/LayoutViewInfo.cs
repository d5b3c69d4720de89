// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewInfo, what a layout
// view shows right now: its bounds on the grid control and one card (laid out as its template card) per record shown.
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.XtraGrid.Views.Layout.ViewInfo
{
    public class LayoutViewInfo
    {
        private readonly LayoutView view;
        private readonly List<LayoutViewCard> visibleCards = new List<LayoutViewCard>();

        internal LayoutViewInfo(LayoutView view, GridControl grid)
        {
            this.view = view;
            if (grid == null) return;
            Bounds = grid.ClientRectangle;
            int shown = grid.Rows.Count == 0 ? 0 : grid.DisplayedRowCount(true);
            int first = shown == 0 ? 0 : grid.FirstDisplayedScrollingRowIndex;
            for (int i = 0; i < shown; i++)
            {
                LayoutViewCard template = view.TemplateCard;
                visibleCards.Add(new LayoutViewCard
                {
                    Name = template.Name, Padding = template.Padding, Spacing = template.Spacing, Size = template.Size,
                    Bounds = grid.GetRowDisplayRectangle(first + i, true)
                });
            }
        }

        public LayoutView View
        {
            get { return view; }
        }

        public Rectangle Bounds { get; private set; }

        public List<LayoutViewCard> VisibleCards
        {
            get { return visibleCards; }
        }
    }
}
