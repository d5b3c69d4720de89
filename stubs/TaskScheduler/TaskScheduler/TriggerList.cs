// Stand-in for the old Task Scheduler 1.0 wrapper (namespace TaskScheduler; not served by any registry): the schedules of a task.
using System.Collections;
using System.Linq;
using TaskSchedulerStandIn;

namespace TaskScheduler
{
    public class TriggerList : IEnumerable
    {
        private readonly TaskData task;

        internal TriggerList(TaskData task)
        {
            this.task = task;
        }

        public int Count
        {
            get { return task.Triggers.Count; }
        }

        public Trigger this[int index]
        {
            get { return new Trigger(task.Triggers[index]); }
        }

        public IEnumerator GetEnumerator()
        {
            return task.Triggers.Select(t => new Trigger(t)).GetEnumerator();
        }
    }
}
