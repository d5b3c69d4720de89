// Stand-in for the DevExpress WinForms suite (not served by any registry): TimeFormat.
namespace DevExpress.XtraEditors.Repository
{
    public enum TimeFormat { HourMinSec = 0, HourMin = 1, Hour = 2 }
}
