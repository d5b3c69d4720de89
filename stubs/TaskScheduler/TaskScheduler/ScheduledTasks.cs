// Stand-in for the old Task Scheduler 1.0 wrapper (namespace TaskScheduler; not served by any registry): the scheduler's task folder: tasks created, opened and deleted by name.
using System;
using TaskSchedulerStandIn;

namespace TaskScheduler
{
    public class ScheduledTasks : IDisposable
    {
        /// <summary>The task of that name, or null when there is none.</summary>
        public Task OpenTask(string name)
        {
            TaskData data = TaskStore.Load(name);
            return data == null ? null : new Task(data);
        }

        /// <summary>A new task of that name, stored once it is saved.</summary>
        public Task CreateTask(string name)
        {
            if (TaskStore.Exists(name)) throw new ArgumentException("The task " + name + " already exists.", nameof(name));
            return new Task(new TaskData { Name = name });
        }

        /// <summary>Deletes the task; false when there is none of that name.</summary>
        public bool DeleteTask(string name)
        {
            return TaskStore.Delete(name);
        }

        public void Dispose()
        {
        }
    }
}
