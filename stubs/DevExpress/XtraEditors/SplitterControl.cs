// Stand-in for the DevExpress WinForms suite (not served by any registry): SplitterControl.
using DevExpress.LookAndFeel;

namespace DevExpress.XtraEditors
{
    /// <summary>A splitter: a real Splitter.</summary>
    public class SplitterControl : System.Windows.Forms.Splitter
    {
        public SplitterControl() { lookAndFeel = new UserLookAndFeel(this); }
        readonly UserLookAndFeel lookAndFeel;
        public UserLookAndFeel LookAndFeel => lookAndFeel;
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();
    }
}
