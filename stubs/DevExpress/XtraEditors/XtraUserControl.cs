// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraUserControl.
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>A user control: a real UserControl with Appearance applied.</summary>
    public class XtraUserControl : UserControl
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;

        public XtraUserControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            appearance.Changed += (s, e) =>
            {
                var a = appearance;
                if (a.Options.UseFont && a.FontOrNull != null) Font = a.GetFont(Font);
                if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) ForeColor = a.ForeColor;
                if (a.Options.UseBackColor && !a.BackColor.IsEmpty) BackColor = a.BackColor;
            };
        }

        public AppearanceObject Appearance => appearance;
        public UserLookAndFeel LookAndFeel => lookAndFeel;
    }
}
