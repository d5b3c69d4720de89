// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraScheduler.SchedulerControl.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace DevExpress.XtraScheduler
{
    /// <summary>A calendar view of appointments.</summary>
    public class SchedulerControl : Panel
    {
        /// <summary>
        /// Unlike the DevExpress SchedulerControl, which draws day, week, month and timeline
        /// calendars, this stub lists appointments as ListView rows (start, end, subject); the view
        /// type only filters which rows appear.
        /// </summary>
        private readonly ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true };
        private SchedulerStorage storage;
        private SchedulerViewType viewType = SchedulerViewType.Day;
        private bool viewChosen;
        private DateTime start = DateTime.Today;

        public SchedulerControl()
        {
            list.Columns.Add("Start", 140);
            list.Columns.Add("End", 140);
            list.Columns.Add("Subject", 300);
            Controls.Add(list);
        }

        /// <summary>The storage whose appointments are shown, in order of their start.</summary>
        public SchedulerStorage Storage
        {
            get { return storage; }
            set
            {
                if (storage != null) storage.Appointments.Items.Changed -= OnChanged;
                storage = value;
                if (storage != null) storage.Appointments.Items.Changed += OnChanged;
                Fill();
            }
        }

        /// <summary>The period shown from Start: a day, a (work) week, a month, a year; a timeline or Gantt chart
        /// shows every appointment, as does the scheduler before a view is chosen.</summary>
        public SchedulerViewType ActiveViewType
        {
            get { return viewType; }
            set { viewType = value; viewChosen = true; Fill(); }
        }

        /// <summary>The first day shown.</summary>
        public DateTime Start
        {
            get { return start; }
            set { start = value.Date; Fill(); }
        }

        private bool Shown(Appointment apt)
        {
            // Until ActiveViewType is set, every appointment is listed, whatever view the viewType
            // field names.
            if (!viewChosen) return true;
            DateTime from = start, to;
            switch (viewType)
            {
                case SchedulerViewType.Day: to = from.AddDays(1); break;
                case SchedulerViewType.Week: case SchedulerViewType.FullWeek: from = start.AddDays(-(int)start.DayOfWeek); to = from.AddDays(7); break;
                case SchedulerViewType.WorkWeek: from = start.AddDays(1 - (int)start.DayOfWeek); to = from.AddDays(5); break;
                case SchedulerViewType.Month: from = new DateTime(start.Year, start.Month, 1); to = from.AddMonths(1); break;
                case SchedulerViewType.Year: from = new DateTime(start.Year, 1, 1); to = from.AddYears(1); break;
                default: return true;
            }
            return apt.Start < to && apt.End >= from;
        }

        private void OnChanged(object sender, EventArgs e) { Fill(); }

        private void Fill()
        {
            list.BeginUpdate();
            list.Items.Clear();
            if (storage != null)
                foreach (var apt in storage.Appointments.Items.Where(Shown).OrderBy(a => a.Start))
                    list.Items.Add(new ListViewItem(new[] { apt.Start.ToString("g"), apt.End.ToString("g"), apt.Subject }) { Tag = apt });
            list.EndUpdate();
        }

        public override void Refresh() { Fill(); base.Refresh(); }
    }
}
