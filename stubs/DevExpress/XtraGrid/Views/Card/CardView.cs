// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Card.CardView, a view showing records as
// cards; the grid control shows its records as rows, one column per field.
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Views.Card
{
    public class CardView : ColumnView
    {
        public CardView()
        {
        }

        public CardView(GridControl grid) : this()
        {
            if (grid != null) grid.ViewCollection.Add(this);
        }

        public CardOptionsView OptionsView { get; } = new CardOptionsView();
        public int CardWidth { get; set; } = 200;
        public int CardInterval { get; set; } = 10;
        public ScrollVisibility VertScrollVisibility { get; set; } = ScrollVisibility.Auto;
    }
}
