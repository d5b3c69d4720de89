// Stand-in for the DevExpress WinForms suite (not served by any registry): PopupCloseMode.
namespace DevExpress.XtraEditors.PopupForm
{
    public enum PopupCloseMode { Normal = 0, Cancel = 1, Immediate = 2, ButtonClick = 3, CloseUpKey = 4 }
}
