// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): a trigger that fires every day (or every few days) at its start time.
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class DailyTrigger : Trigger
    {
        public DailyTrigger(short daysInterval = 1) : base(new TriggerData { Kind = TriggerKind.Daily, Interval = daysInterval })
        {
        }

        internal DailyTrigger(TriggerData data) : base(data)
        {
        }

        public short DaysInterval
        {
            get { return (short)Data.Interval; }
            set { Data.Interval = value; }
        }
    }
}
