// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraScheduler.SchedulerViewType.
namespace DevExpress.XtraScheduler
{
    /// <summary>The periods a scheduler shows: a day, a week, a work week, a month, a timeline (all), a Gantt chart (all).</summary>
    public enum SchedulerViewType
    {
        Day = 0,
        Week = 1,
        Month = 2,
        WorkWeek = 3,
        Timeline = 4,
        Gantt = 5,
        Agenda = 6,
        FullWeek = 7,
        Year = 8
    }
}
