// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraScheduler.AppointmentStorage.
namespace DevExpress.XtraScheduler
{
    /// <summary>The appointment part of a scheduler storage.</summary>
    public class AppointmentStorage
    {
        public AppointmentCollection Items { get; } = new AppointmentCollection();
        public int Count => Items.Count;
        public Appointment this[int index] => Items[index];
        public int Add(Appointment apt) { Items.Add(apt); return Items.Count - 1; }
        public void Remove(Appointment apt) { Items.Remove(apt); }
    }
}
