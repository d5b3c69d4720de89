// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): a task's description.
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class TaskRegistrationInfo
    {
        private readonly TaskData task;

        internal TaskRegistrationInfo(TaskData task)
        {
            this.task = task;
        }

        public string Description
        {
            get { return task.Description; }
            set { task.Description = value ?? ""; }
        }
    }
}
