// Stand-in for the DevExpress WinForms suite (not served by any registry): PictureSizeMode.
namespace DevExpress.XtraEditors.Controls
{
    public enum PictureSizeMode { Clip = 0, Stretch = 1, Zoom = 2, StretchHorizontal = 3, StretchVertical = 4, Squeeze = 5 }
}
