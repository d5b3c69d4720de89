// Stand-in for the old Task Scheduler 1.0 wrapper (namespace TaskScheduler; not served by any registry): a scheduled task: the program it runs, the account it runs as, its schedules (edited on the
// scheduler's schedule sheet), saved to the scheduler's folder.
using System;
using System.Windows.Forms;
using TaskSchedulerStandIn;

namespace TaskScheduler
{
    public class Task : IDisposable
    {
        /// <summary>The pages of the task's property sheet.</summary>
        public enum PropPages
        {
            Task = 1,
            Schedule = 2,
            Settings = 4
        }

        private readonly TaskData data;

        internal Task(TaskData data)
        {
            this.data = data;
        }

        public string Name
        {
            get { return data.Name; }
        }

        public string ApplicationName
        {
            get { return data.Application; }
            set { data.Application = value ?? ""; }
        }

        public string WorkingDirectory
        {
            get { return data.WorkingDirectory; }
            set { data.WorkingDirectory = value ?? ""; }
        }

        public string Parameters
        {
            get { return data.Arguments; }
            set { data.Arguments = value ?? ""; }
        }

        public TriggerList Triggers
        {
            get { return new TriggerList(data); }
        }

        /// <summary>The account the task runs as (the scheduler keeps the name; the password is not stored in its file).</summary>
        public void SetAccountInformation(string accountName, string password)
        {
            data.Account = accountName ?? "";
        }

        public string GetAccountName()
        {
            return data.Account;
        }

        /// <summary>Shows the task's schedule sheet; true when it was closed with OK (the schedule then holds the change).</summary>
        public bool DisplayPropertySheet(PropPages pages)
        {
            using (var sheet = new ScheduleSheet(data))
                return sheet.ShowDialog() == DialogResult.OK;
        }

        public void Save()
        {
            TaskStore.Save(data);
        }

        public void Close()
        {
        }

        public void Dispose()
        {
            Close();
        }
    }
}
