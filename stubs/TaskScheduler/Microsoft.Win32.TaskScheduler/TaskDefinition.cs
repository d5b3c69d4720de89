// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): what a task runs and when.
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class TaskDefinition
    {
        internal readonly TaskData Data;

        internal TaskDefinition(TaskData data)
        {
            Data = data;
            Triggers = new TriggerCollection(data);
            Actions = new ActionCollection(data);
            RegistrationInfo = new TaskRegistrationInfo(data);
        }

        public TriggerCollection Triggers { get; }
        public ActionCollection Actions { get; }
        public TaskRegistrationInfo RegistrationInfo { get; }
    }
}
