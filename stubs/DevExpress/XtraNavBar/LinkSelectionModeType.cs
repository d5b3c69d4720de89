// Stand-in for the DevExpress WinForms suite (not served by any registry): LinkSelectionModeType.
namespace DevExpress.XtraNavBar
{
    public enum LinkSelectionModeType { None = 0, OneInGroup = 1, OneInGroupAndAllowAutoSelect = 2, OneInControl = 3 }
}
