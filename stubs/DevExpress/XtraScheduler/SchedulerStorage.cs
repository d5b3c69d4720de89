// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraScheduler.SchedulerStorage.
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
    /// <summary>Holds the appointments a scheduler shows.</summary>
    public class SchedulerStorage : Component
    {
        public SchedulerStorage() { }
        public SchedulerStorage(IContainer container) { container?.Add(this); }

        /// <summary>The appointments kept.</summary>
        public AppointmentStorage Appointments { get; } = new AppointmentStorage();

        /// <summary>A new appointment of the kind, not yet in the storage.</summary>
        public Appointment CreateAppointment(AppointmentType type) { return new Appointment(type); }
    }
}
