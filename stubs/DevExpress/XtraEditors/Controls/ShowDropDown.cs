// Stand-in for the DevExpress WinForms suite (not served by any registry): ShowDropDown.
namespace DevExpress.XtraEditors.Controls
{
    public enum ShowDropDown { SingleClick = 0, DoubleClick = 1, Never = 2 }
}
