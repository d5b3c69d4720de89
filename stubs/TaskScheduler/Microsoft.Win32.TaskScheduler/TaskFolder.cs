// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): the scheduler's root folder, where tasks are registered and deleted by name.
using System;
using System.IO;
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class TaskFolder
    {
        internal TaskFolder()
        {
        }

        /// <summary>Stores the definition under the name (replacing a task of that name) and returns the task.</summary>
        public Task RegisterTaskDefinition(string path, TaskDefinition definition)
        {
            definition.Data.Name = path;
            TaskStore.Save(definition.Data);
            return new Task(TaskStore.Load(path));
        }

        public void DeleteTask(string name, bool exceptionOnNotExists = true)
        {
            if (!TaskStore.Delete(name) && exceptionOnNotExists)
                throw new FileNotFoundException("The task " + name + " does not exist.");
        }
    }
}
