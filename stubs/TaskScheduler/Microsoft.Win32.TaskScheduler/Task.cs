// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): a registered task: its definition, whether it is enabled, when it last ran and runs next.
using System;
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class Task : IDisposable
    {
        private readonly TaskData data;

        internal Task(TaskData data)
        {
            this.data = data;
            Definition = new TaskDefinition(data);
        }

        public string Name
        {
            get { return data.Name; }
        }

        public TaskDefinition Definition { get; }

        public bool Enabled
        {
            get { return data.Enabled; }
            set
            {
                data.Enabled = value;
                TaskStore.Save(data);
            }
        }

        public DateTime LastRunTime
        {
            get { return data.LastRunTime; }
        }

        public DateTime NextRunTime
        {
            get { return data.NextRunTime; }
        }

        public void Dispose()
        {
        }
    }
}
