// Stand-in for the DevExpress WinForms suite (not served by any registry): LayoutVisibility.
namespace DevExpress.XtraLayout.Utils
{
    public enum LayoutVisibility { Always = 0, Never = 1, OnlyInCustomization = 2, OnlyInRuntime = 3 }
}
