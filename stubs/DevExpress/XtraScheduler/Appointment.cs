// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraScheduler.Appointment.
using System;

namespace DevExpress.XtraScheduler
{
    /// <summary>An entry of a scheduler: when it starts, how long it lasts, its subject and description.</summary>
    public class Appointment
    {
        internal Appointment(AppointmentType type)
        {
            Type = type;
        }

        public AppointmentType Type { get; private set; }
        public DateTime Start { get; set; }
        public TimeSpan Duration { get; set; }
        public DateTime End
        {
            get { return Start + Duration; }
            set { Duration = value - Start; }
        }
        public string Subject { get; set; } = "";
        public string Description { get; set; } = "";
        public bool AllDay { get; set; }
    }
}
