// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): a trigger that fires on some days of every month.
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class MonthlyTrigger : Trigger
    {
        public MonthlyTrigger(int dayOfMonth = 1) : base(new TriggerData { Kind = TriggerKind.Monthly, DaysOfMonth = new[] { dayOfMonth } })
        {
        }

        internal MonthlyTrigger(TriggerData data) : base(data)
        {
        }

        public int[] DaysOfMonth
        {
            get { return Data.DaysOfMonth; }
            set { Data.DaysOfMonth = value ?? new[] { 1 }; }
        }
    }
}
