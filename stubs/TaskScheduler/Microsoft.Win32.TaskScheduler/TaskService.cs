// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): the connection to the local scheduler.
using System;
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class TaskService : IDisposable
    {
        public TaskFolder RootFolder { get; } = new TaskFolder();

        /// <summary>The task of that name, or null when there is none.</summary>
        public Task GetTask(string taskPath)
        {
            TaskData data = TaskStore.Load(taskPath.TrimStart('\\'));
            return data == null ? null : new Task(data);
        }

        public TaskDefinition NewTask()
        {
            return new TaskDefinition(new TaskData());
        }

        public void Dispose()
        {
        }
    }
}
