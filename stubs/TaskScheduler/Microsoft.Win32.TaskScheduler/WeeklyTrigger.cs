// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): a trigger that fires on some days of the week.
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class WeeklyTrigger : Trigger
    {
        public WeeklyTrigger(DaysOfTheWeek daysOfWeek = DaysOfTheWeek.Sunday, short weeksInterval = 1)
            : base(new TriggerData { Kind = TriggerKind.Weekly, DaysOfWeek = (int)daysOfWeek, Interval = weeksInterval })
        {
        }

        internal WeeklyTrigger(TriggerData data) : base(data)
        {
        }

        public DaysOfTheWeek DaysOfWeek
        {
            get { return (DaysOfTheWeek)Data.DaysOfWeek; }
            set { Data.DaysOfWeek = (int)value; }
        }
    }
}
