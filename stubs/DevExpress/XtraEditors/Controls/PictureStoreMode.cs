// Stand-in for the DevExpress WinForms suite (not served by any registry): PictureStoreMode.
namespace DevExpress.XtraEditors.Controls
{
    public enum PictureStoreMode { Default = 0, Image = 1, ByteArray = 2 }
}
