// Part of the Task Scheduler stand-in: the schedule page of a task's property sheet. It edits the task's first
// schedule (daily every N days, weekly on chosen days, monthly on a day) and its start; OK keeps the change.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace TaskSchedulerStandIn
{
    /// <summary>
    /// Loads the task's first trigger, or a default TriggerData when there is none, into the
    /// editors, clamping the interval to 1–365 and the day of month to 1–31. OK's Apply builds a
    /// new TriggerData from the controls and puts it in place of the first trigger, or adds it if
    /// the list is empty. A weekly schedule with no days checked gets the start date's weekday.
    /// Apply changes only the in-memory TaskData and does not call TaskStore.Save.
    /// </summary>
    internal class ScheduleSheet : Form
    {
        private readonly TaskData task;
        private readonly ComboBox cmbKind = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Name = "cmbKind" };
        private readonly DateTimePicker dtStart = new DateTimePicker { Format = DateTimePickerFormat.Custom, CustomFormat = "dd/MM/yyyy HH:mm", Name = "dtStart" };
        private readonly NumericUpDown nudInterval = new NumericUpDown { Minimum = 1, Maximum = 365, Name = "nudInterval" };
        private readonly CheckedListBox lstDays = new CheckedListBox { CheckOnClick = true, Name = "lstDays" };
        private readonly NumericUpDown nudDay = new NumericUpDown { Minimum = 1, Maximum = 31, Name = "nudDay" };

        public ScheduleSheet(TaskData task)
        {
            this.task = task;
            Text = task.Name + " - Schedule";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MinimizeBox = MaximizeBox = false;
            ClientSize = new Size(360, 280);
            cmbKind.Items.AddRange(new object[] { "Daily", "Weekly", "Monthly" });
            foreach (DayOfWeek d in Enum.GetValues(typeof(DayOfWeek))) lstDays.Items.Add(d);
            AddRow("Schedule task:", cmbKind, 12);
            AddRow("Start time:", dtStart, 42);
            AddRow("Every (days/weeks):", nudInterval, 72);
            AddRow("Day of month:", nudDay, 102);
            AddRow("Days of week:", lstDays, 132);
            lstDays.Height = 100;
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(196, 244), Name = "btnOK" };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(276, 244), Name = "btnCancel" };
            ok.Click += (s, e) => Apply();
            Controls.Add(ok);
            Controls.Add(cancel);
            AcceptButton = ok;
            CancelButton = cancel;

            TriggerData t = task.Triggers.FirstOrDefault() ?? new TriggerData();
            cmbKind.SelectedIndex = t.Kind == TriggerKind.Weekly ? 1 : t.Kind == TriggerKind.Monthly ? 2 : 0;
            dtStart.Value = t.Start;
            nudInterval.Value = Math.Max(1, Math.Min(365, t.Interval));
            nudDay.Value = Math.Max(1, Math.Min(31, t.DaysOfMonth.FirstOrDefault()));
            foreach (DayOfWeek d in t.Days()) lstDays.SetItemChecked((int)d, true);
        }

        private void AddRow(string caption, Control editor, int top)
        {
            Controls.Add(new Label { Text = caption, Location = new Point(12, top + 3), AutoSize = true });
            editor.Location = new Point(140, top);
            editor.Width = 200;
            Controls.Add(editor);
        }

        private void Apply()
        {
            var t = new TriggerData
            {
                Kind = cmbKind.SelectedIndex == 1 ? TriggerKind.Weekly : cmbKind.SelectedIndex == 2 ? TriggerKind.Monthly : TriggerKind.Daily,
                Start = dtStart.Value,
                Interval = (int)nudInterval.Value,
                DaysOfMonth = new[] { (int)nudDay.Value },
                DaysOfWeek = lstDays.CheckedIndices.Cast<int>().Aggregate(0, (mask, d) => mask | (1 << d))
            };
            if (t.Kind == TriggerKind.Weekly && t.DaysOfWeek == 0) t.DaysOfWeek = 1 << (int)t.Start.DayOfWeek;
            if (task.Triggers.Count == 0) task.Triggers.Add(t);
            else task.Triggers[0] = t;
        }
    }
}
