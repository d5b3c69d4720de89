// Stand-in for the MAPI session ActiveX's WinForms wrapper AxMSMAPI.AxMAPISession: signing on opens a mail
// session (SessionID becomes its number), signing off closes it (SessionID 0).
using System.Threading;
using System.Windows.Forms;

namespace AxMSMAPI
{
    public class AxMAPISession : Control
    {
        private static int sessions;

        /// <summary>The ActiveX's saved state from the form's resources (nothing in it is needed here).</summary>
        public AxHost.State OcxState { get; set; }

        public int SessionID { get; private set; }

        public void SignOn()
        {
            if (SessionID == 0)
                SessionID = Interlocked.Increment(ref sessions);
        }

        public void SignOff() { SessionID = 0; }
    }
}
