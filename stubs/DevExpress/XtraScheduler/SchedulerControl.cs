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
        private readonly ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true };
        private SchedulerStorage storage;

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

        private void OnChanged(object sender, EventArgs e) { Fill(); }

        private void Fill()
        {
            list.BeginUpdate();
            list.Items.Clear();
            if (storage != null)
                foreach (var apt in storage.Appointments.Items.OrderBy(a => a.Start))
                    list.Items.Add(new ListViewItem(new[] { apt.Start.ToString("g"), apt.End.ToString("g"), apt.Subject }) { Tag = apt });
            list.EndUpdate();
        }

        public override void Refresh() { Fill(); base.Refresh(); }
    }
}
