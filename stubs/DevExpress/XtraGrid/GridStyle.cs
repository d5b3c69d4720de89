// Part of the stand-in for the DevExpress WinForms suite (XtraGrid): applies appearance settings to real
// DataGridView cell styles.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraGrid
{
    internal static class GridStyle
    {
        // Copies what an appearance sets (colours, font, alignment, wrapping) onto a cell style.
        public static void Apply(AppearanceObject appearance, DataGridViewCellStyle style)
        {
            if (appearance == null || style == null) return;
            AppearanceOptions options = appearance.Options;
            if (options.UseBackColor && !appearance.BackColor.IsEmpty) style.BackColor = appearance.BackColor;
            if (options.UseForeColor && !appearance.ForeColor.IsEmpty) style.ForeColor = appearance.ForeColor;
            if (options.UseFont) style.Font = appearance.Font;
            if (options.UseTextOptions)
            {
                ContentAlignment alignment = Alignment(appearance.TextOptions.HAlignment, appearance.TextOptions.VAlignment);
                style.Alignment = (DataGridViewContentAlignment)alignment;
                if (appearance.TextOptions.WordWrap == WordWrap.Wrap) style.WrapMode = DataGridViewTriState.True;
                else if (appearance.TextOptions.WordWrap == WordWrap.NoWrap) style.WrapMode = DataGridViewTriState.False;
            }
        }

        private static ContentAlignment Alignment(HorzAlignment h, VertAlignment v)
        {
            int column = h == HorzAlignment.Center ? 1 : h == HorzAlignment.Far ? 2 : 0;
            int row = v == VertAlignment.Top ? 0 : v == VertAlignment.Bottom ? 2 : 1;
            return (ContentAlignment)(1 << (row * 4 + column));
        }
    }
}
