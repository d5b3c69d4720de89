// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraScrollableControl.
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>A scrolling container: a real ScrollableControl with AutoScroll on.</summary>
    public class XtraScrollableControl : ScrollableControl
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;

        public XtraScrollableControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            AutoScroll = true;
            appearance.Changed += (s, e) =>
            {
                if (appearance.Options.UseBackColor && !appearance.BackColor.IsEmpty) BackColor = appearance.BackColor;
                if (appearance.Options.UseFont && appearance.FontOrNull != null) Font = appearance.GetFont(Font);
            };
        }

        public AppearanceObject Appearance => appearance;
        public UserLookAndFeel LookAndFeel => lookAndFeel;
        public bool FireScrollEventOnMouseWheel { get; set; }
    }
}
