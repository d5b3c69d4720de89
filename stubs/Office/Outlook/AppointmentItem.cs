// Stand-in for Microsoft.Office.Interop.Outlook.AppointmentItem: an appointment kept as a .msg file (see OutlookItem).
namespace Microsoft.Office.Interop.Outlook
{
    public class AppointmentItem : OutlookItem
    {
        public AppointmentItem(string path, MAPIFolder parent) : base(path, parent) { }
    }
}
