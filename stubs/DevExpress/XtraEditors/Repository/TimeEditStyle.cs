// Stand-in for the DevExpress WinForms suite (not served by any registry): TimeEditStyle.
namespace DevExpress.XtraEditors.Repository
{
    public enum TimeEditStyle { SpinButtons = 0, TouchUI = 1 }
}
