// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewCard, the template every card
// of a layout view is laid out from (its borders, header buttons, padding and size; the grid keeps them for the view).
using DevExpress.Utils;
using DevExpress.XtraLayout;

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewCard : BaseLayoutItem
    {
        private readonly LayoutViewOptionsItemText optionsItemText = new LayoutViewOptionsItemText();

        public bool GroupBordersVisible { get; set; } = true;
        public GroupElementLocation HeaderButtonsLocation { get; set; }

        public LayoutViewOptionsItemText OptionsItemText
        {
            get { return optionsItemText; }
        }
    }
}
