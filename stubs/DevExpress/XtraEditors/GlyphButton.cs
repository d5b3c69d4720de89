// Stand-in for the DevExpress WinForms suite (not served by any registry): GlyphButton.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>The real button of an editor button: draws its short glyph text centred over the whole face (a plain
    /// Button's padding leaves no room in an editor-high button).</summary>
    internal class GlyphButton : Button
    {
        public string Glyph { get; set; } = "";

        protected override void OnPaint(PaintEventArgs pevent)
        {
            base.OnPaint(pevent);
            if (string.IsNullOrEmpty(Glyph)) return;
            TextRenderer.DrawText(pevent.Graphics, Glyph, Font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText,
                TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.NoPadding | TextFormatFlags.NoPrefix);
        }
    }
}
