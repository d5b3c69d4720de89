// Stand-in for the DevExpress WinForms suite (not served by any registry): IPopupControl.
namespace DevExpress.Utils.Win
{
    /// <summary>An editor with a drop-down window.</summary>
    public interface IPopupControl
    {
        DevExpress.XtraEditors.Popup.PopupBaseForm PopupWindow { get; }
        void ClosePopup();
        void ShowPopup();
    }
}
