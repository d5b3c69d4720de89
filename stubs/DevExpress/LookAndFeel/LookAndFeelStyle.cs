// Stand-in for the DevExpress WinForms suite (not served by any registry): LookAndFeelStyle.
namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat = 0, UltraFlat = 1, Style3D = 2, Office2003 = 3, Skin = 4 }
}
