// Part of the Task Scheduler stand-in: the scheduler's task folder, one XML file per task named after it. The folder is
// TaskScheduler/Tasks under the local application data folder (~/.local/share under Mono), or the one the environment
// variable TASKSCHEDULER_FOLDER names.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace TaskSchedulerStandIn
{
    /// <summary>
    /// Maps a task name to a file by replacing each character that is invalid in file names with an
    /// underscore, so names that differ only in those characters share one file; a blank name
    /// throws ArgumentException. Save writes the whole task and overwrites any earlier file,
    /// storing triggers as attributes with their days of month comma-joined. Load reads a file
    /// back, filling defaults for missing elements, and returns null when there is no file; Delete
    /// returns false in that case.
    /// </summary>
    internal static class TaskStore
    {
        public static string Folder
        {
            get
            {
                string folder = Environment.GetEnvironmentVariable("TASKSCHEDULER_FOLDER");
                if (string.IsNullOrEmpty(folder))
                    folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TaskScheduler", "Tasks");
                Directory.CreateDirectory(folder);
                return folder;
            }
        }

        private static string FileOf(string name)
        {
            if (string.IsNullOrWhiteSpace(name)) throw new ArgumentException("A task needs a name.", nameof(name));
            foreach (char c in Path.GetInvalidFileNameChars()) name = name.Replace(c, '_');
            return Path.Combine(Folder, name + ".xml");
        }

        public static bool Exists(string name)
        {
            return File.Exists(FileOf(name));
        }

        public static bool Delete(string name)
        {
            string file = FileOf(name);
            if (!File.Exists(file)) return false;
            File.Delete(file);
            return true;
        }

        public static TaskData Load(string name)
        {
            string file = FileOf(name);
            if (!File.Exists(file)) return null;
            XElement x = XDocument.Load(file).Root;
            var task = new TaskData
            {
                Name = (string)x.Attribute("Name") ?? name,
                Enabled = (bool?)x.Element("Enabled") ?? true,
                Description = (string)x.Element("Description") ?? "",
                Application = (string)x.Element("Application") ?? "",
                Arguments = (string)x.Element("Arguments") ?? "",
                WorkingDirectory = (string)x.Element("WorkingDirectory") ?? "",
                Account = (string)x.Element("Account") ?? "",
                LastRunTime = (DateTime?)x.Element("LastRunTime") ?? DateTime.MinValue
            };
            foreach (XElement t in x.Elements("Triggers").Elements("Trigger"))
            {
                task.Triggers.Add(new TriggerData
                {
                    Kind = (TriggerKind)Enum.Parse(typeof(TriggerKind), (string)t.Attribute("Kind")),
                    Start = (DateTime)t.Attribute("Start"),
                    Enabled = (bool?)t.Attribute("Enabled") ?? true,
                    Interval = (int?)t.Attribute("Interval") ?? 1,
                    DaysOfWeek = (int?)t.Attribute("DaysOfWeek") ?? 0,
                    DaysOfMonth = ((string)t.Attribute("DaysOfMonth") ?? "1").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries)
                                  .Select(s => int.Parse(s, CultureInfo.InvariantCulture)).ToArray()
                });
            }
            return task;
        }

        public static void Save(TaskData task)
        {
            var x = new XElement("Task", new XAttribute("Name", task.Name),
                new XElement("Enabled", task.Enabled),
                new XElement("Description", task.Description ?? ""),
                new XElement("Application", task.Application ?? ""),
                new XElement("Arguments", task.Arguments ?? ""),
                new XElement("WorkingDirectory", task.WorkingDirectory ?? ""),
                new XElement("Account", task.Account ?? ""),
                new XElement("LastRunTime", task.LastRunTime),
                new XElement("Triggers", task.Triggers.Select(t => new XElement("Trigger",
                    new XAttribute("Kind", t.Kind),
                    new XAttribute("Start", t.Start),
                    new XAttribute("Enabled", t.Enabled),
                    new XAttribute("Interval", t.Interval),
                    new XAttribute("DaysOfWeek", t.DaysOfWeek),
                    new XAttribute("DaysOfMonth", string.Join(",", t.DaysOfMonth))))));
            new XDocument(x).Save(FileOf(task.Name));
        }
    }
}
