// Stand-in for the DevExpress WinForms suite (not served by any registry): TabPagePainter.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraTab.Drawing
{
    /// <summary>Draws a tab page header (its text, in its appearance, within its bounds).</summary>
    public class TabPagePainter : ObjectPainter
    {
        public override void DrawObject(ObjectInfoArgs e) { DrawTab(e); }

        protected virtual void DrawTab(ObjectInfoArgs e)
        {
            if (e?.Graphics == null) return;
            var info = e as TabPageObjectInfo;
            var text = info?.Page?.Text ?? "";
            var a = info?.Appearance;
            var font = a != null ? a.GetFont(Control.DefaultFont) : Control.DefaultFont;
            var fore = a != null && !a.ForeColor.IsEmpty ? a.ForeColor : SystemColors.ControlText;
            TextRenderer.DrawText(e.Graphics, text, font, e.Bounds, fore, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
    }
}
