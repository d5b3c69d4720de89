// Stand-in for the Task Scheduler 2.0 wrapper (Microsoft.Win32.TaskScheduler, package TaskScheduler; its COM service is
// Windows only): the triggers of a task definition.
using System.Collections;
using System.Collections.Generic;
using TaskSchedulerStandIn;

namespace Microsoft.Win32.TaskScheduler
{
    public class TriggerCollection : IEnumerable<Trigger>
    {
        private readonly TaskData task;
        private readonly List<Trigger> list = new List<Trigger>();

        internal TriggerCollection(TaskData task)
        {
            this.task = task;
            foreach (TriggerData data in task.Triggers) list.Add(Trigger.Of(data));
        }

        public int Count
        {
            get { return list.Count; }
        }

        public Trigger this[int index]
        {
            get { return list[index]; }
        }

        public TTrigger Add<TTrigger>(TTrigger trigger) where TTrigger : Trigger
        {
            list.Add(trigger);
            task.Triggers.Add(trigger.Data);
            return trigger;
        }

        public IEnumerator<Trigger> GetEnumerator()
        {
            return list.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return list.GetEnumerator();
        }

        /// <summary>The one trigger's text, or that there are several.</summary>
        public override string ToString()
        {
            if (list.Count == 1) return list[0].ToString();
            return list.Count == 0 ? "" : "Multiple triggers defined";
        }
    }
}
