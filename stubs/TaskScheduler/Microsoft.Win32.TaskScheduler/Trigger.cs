// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): a trigger: when the task starts and how it repeats, described in words by ToString.
using System;
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public abstract class Trigger
    {
        internal readonly TriggerData Data;

        internal Trigger(TriggerData data)
        {
            Data = data;
        }

        internal static Trigger Of(TriggerData data)
        {
            switch (data.Kind)
            {
                case TriggerKind.Weekly: return new WeeklyTrigger(data);
                case TriggerKind.Monthly: return new MonthlyTrigger(data);
                default: return new DailyTrigger(data);
            }
        }

        public TaskTriggerType TriggerType
        {
            get
            {
                switch (Data.Kind)
                {
                    case TriggerKind.Once: return TaskTriggerType.Time;
                    case TriggerKind.Weekly: return TaskTriggerType.Weekly;
                    case TriggerKind.Monthly: return TaskTriggerType.Monthly;
                    default: return TaskTriggerType.Daily;
                }
            }
        }

        public DateTime StartBoundary
        {
            get { return Data.Start; }
            set { Data.Start = value; }
        }

        public bool Enabled
        {
            get { return Data.Enabled; }
            set { Data.Enabled = value; }
        }

        public override string ToString()
        {
            return Data.Describe();
        }
    }
}
