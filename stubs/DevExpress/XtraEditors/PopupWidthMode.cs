// Stand-in for the DevExpress WinForms suite (not served by any registry): PopupWidthMode.
namespace DevExpress.XtraEditors
{
    public enum PopupWidthMode { Default = 0, ContentWidth = 1, UseEditorWidth = 2 }
}
