// Part of the Task Scheduler stand-in: a scheduled task as the store keeps it (what it runs, as whom, its schedules).
using System;
using System.Collections.Generic;
using System.Linq;

namespace TaskSchedulerStandIn
{
    internal class TaskData
    {
        public string Name = "";
        public bool Enabled = true;
        public string Description = "";
        public string Application = "";
        public string Arguments = "";
        public string WorkingDirectory = "";
        public string Account = "";
        public DateTime LastRunTime = DateTime.MinValue;
        public List<TriggerData> Triggers = new List<TriggerData>();

        /// <summary>The next time any schedule fires; DateTime.MinValue when the task is disabled or never runs.</summary>
        public DateTime NextRunTime
        {
            get
            {
                if (!Enabled) return DateTime.MinValue;
                DateTime now = DateTime.Now;
                DateTime?[] next = Triggers.Select(t => t.NextAfter(now)).Where(t => t.HasValue).ToArray();
                return next.Length == 0 ? DateTime.MinValue : next.Min().Value;
            }
        }
    }
}
