// Part of the stand-in for the DevExpress WinForms suite (XtraMessageBox): Mono's message box takes a typed I as the
// shortcut of an Ignore button and reads its third button, which a box with fewer buttons lacks, so the key throws
// (NullReferenceException in MessageBoxForm.ProcessDialogChar) out of the box's Show. The DevExpress box has no such
// shortcut; the filter drops that key while a message box has the focus.
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    internal sealed class MessageBoxCharFilter : IMessageFilter
    {
        private const int WM_CHAR = 0x102;

        public bool PreFilterMessage(ref Message m)
        {
            if (m.Msg != WM_CHAR || char.ToUpperInvariant((char)(int)(long)m.WParam) != 'I') return false;
            Form form = Control.FromChildHandle(m.HWnd)?.FindForm();
            return form != null && form.GetType().FullName == "System.Windows.Forms.MessageBox+MessageBoxForm";
        }
    }
}
