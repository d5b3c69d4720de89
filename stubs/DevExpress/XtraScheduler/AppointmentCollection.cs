// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraScheduler.AppointmentCollection.
using System;
using System.Collections.ObjectModel;

namespace DevExpress.XtraScheduler
{
    /// <summary>The appointments of a storage; a change is reported to the storage.</summary>
    public class AppointmentCollection : Collection<Appointment>
    {
        internal event EventHandler Changed;

        protected override void InsertItem(int index, Appointment item) { base.InsertItem(index, item); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void SetItem(int index, Appointment item) { base.SetItem(index, item); Changed?.Invoke(this, EventArgs.Empty); }
    }
}
