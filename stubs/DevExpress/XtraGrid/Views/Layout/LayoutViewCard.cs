// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewCard, the layout of one card
// of a layout view (its template, and the cards shown): padding, spacing, size and caption settings (remembered).
using System.ComponentModel;
using DevExpress.Utils;
using DevExpress.XtraLayout;

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewCard : BaseLayoutItem, ISupportInitialize
    {
        public Locations TextLocation { get; set; }
        public GroupElementLocation ExpandButtonLocation { get; set; }
        public GroupElementLocation HeaderButtonsLocation { get; set; }
        public bool GroupBordersVisible { get; set; } = true;
        public LayoutViewOptionsItemText OptionsItemText { get; } = new LayoutViewOptionsItemText();

        // Where a shown card lies on the grid control.
        public System.Drawing.Rectangle Bounds { get; internal set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }
}
