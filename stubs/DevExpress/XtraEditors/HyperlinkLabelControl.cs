// Stand-in for the DevExpress WinForms suite (not served by any registry): HyperlinkLabelControl.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>A label looking like a link (blue, underlined, hand cursor); Click does the work.</summary>
    public class HyperlinkLabelControl : LabelControl
    {
        public HyperlinkLabelControl()
        {
            Cursor = Cursors.Hand;
            ForeColor = Color.Blue;
            Font = new Font(Font, FontStyle.Underline);
        }
    }
}
