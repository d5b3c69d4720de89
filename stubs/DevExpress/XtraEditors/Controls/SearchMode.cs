// Stand-in for the DevExpress WinForms suite (not served by any registry): SearchMode.
namespace DevExpress.XtraEditors.Controls
{
    public enum SearchMode { OnlyInPopup = 0, AutoComplete = 1, AutoFilter = 2, AutoSearch = 3 }
}
