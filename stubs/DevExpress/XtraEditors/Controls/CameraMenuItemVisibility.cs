// Stand-in for the DevExpress WinForms suite (not served by any registry): CameraMenuItemVisibility.
namespace DevExpress.XtraEditors.Controls
{
    public enum CameraMenuItemVisibility { Auto = 0, Always = 1, Never = 2 }
}
