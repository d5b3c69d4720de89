// Stand-in for the DevExpress WinForms suite (not served by any registry): SizeConstraintsType.
namespace DevExpress.XtraLayout
{
    public enum SizeConstraintsType { Default = 0, SupportHorzAlignment = 1, Custom = 2 }
}
