// Stand-in for Redemption.SafeAppointmentItem: an appointment read without Outlook's security prompt (see SafeItem).
namespace Redemption
{
    public class SafeAppointmentItem : SafeItem
    {
    }
}
