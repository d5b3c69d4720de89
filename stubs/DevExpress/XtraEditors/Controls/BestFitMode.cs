// Stand-in for the DevExpress WinForms suite (not served by any registry): BestFitMode.
namespace DevExpress.XtraEditors.Controls
{
    public enum BestFitMode { None = 0, BestFit = 1, BestFitResizePopup = 2 }
}
