// Stand-in for the DevExpress WinForms suite (not served by any registry): DXSkinColors.
using System.Drawing;

namespace DevExpress.LookAndFeel
{
    /// <summary>Named colours of the active skin (the stand-in's fixed palette).</summary>
    public static class DXSkinColors
    {
        public static class FillColors
        {
            public static Color Primary => Color.FromArgb(0x3B, 0x7F, 0xD6);
        }
    }
}
