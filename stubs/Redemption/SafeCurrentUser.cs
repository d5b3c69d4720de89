// Stand-in for Redemption.SafeCurrentUser: the user of the running Outlook's MAPI session.
using Microsoft.Office.Interop.Outlook;

namespace Redemption
{
    public class SafeCurrentUser
    {
        private Recipient User => Application.Current.Session.CurrentUser;

        public string Name => User.Name;
        public string Address => User.Address;
    }
}
