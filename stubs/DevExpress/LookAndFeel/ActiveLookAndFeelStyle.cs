// Stand-in for the DevExpress WinForms suite (not served by any registry): ActiveLookAndFeelStyle.
namespace DevExpress.LookAndFeel
{
    public enum ActiveLookAndFeelStyle { Flat = 0, UltraFlat = 1, Style3D = 2, Office2003 = 3, WindowsXP = 4, Skin = 5 }
}
