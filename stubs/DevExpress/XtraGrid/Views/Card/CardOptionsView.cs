// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Card.CardOptionsView (remembered).
namespace DevExpress.XtraGrid.Views.Card
{
    public class CardOptionsView
    {
        public bool ShowCardExpandButton { get; set; } = true;
        public bool ShowHorzScrollBar { get; set; } = true;
        public bool ShowQuickCustomizeButton { get; set; } = true;
    }
}
