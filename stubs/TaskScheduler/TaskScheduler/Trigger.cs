// Stand-in for the old Task Scheduler 1.0 wrapper (namespace TaskScheduler; not served by any registry): one schedule of a task, described in words by ToString.
using TaskSchedulerStandIn;

namespace TaskScheduler
{
    public class Trigger
    {
        internal readonly TriggerData Data;

        internal Trigger(TriggerData data)
        {
            Data = data;
        }

        public override string ToString()
        {
            return Data.Describe();
        }
    }
}
