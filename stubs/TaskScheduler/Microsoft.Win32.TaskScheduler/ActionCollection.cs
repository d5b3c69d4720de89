// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): the actions of a task definition; the scheduler's file keeps the program it runs.
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class ActionCollection
    {
        private readonly TaskData task;

        internal ActionCollection(TaskData task)
        {
            this.task = task;
        }

        public ExecAction Add(ExecAction action)
        {
            task.Application = action.Path ?? "";
            task.Arguments = action.Arguments ?? "";
            task.WorkingDirectory = action.WorkingDirectory ?? "";
            return action;
        }
    }
}
