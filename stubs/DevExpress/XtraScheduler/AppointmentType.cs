// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraScheduler.AppointmentType.
namespace DevExpress.XtraScheduler
{
    /// <summary>The kinds of appointment a storage makes.</summary>
    public enum AppointmentType
    {
        Normal = 0,
        Pattern = 1,
        Occurrence = 2,
        ChangedOccurrence = 3,
        DeletedOccurrence = 4
    }
}
