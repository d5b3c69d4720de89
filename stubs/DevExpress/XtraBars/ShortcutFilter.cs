// Part of the stand-in for the DevExpress WinForms suite (XtraBars): watches key presses of the application so that a
// bar manager's item shortcuts work wherever the focus is on its form.
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    internal sealed class ShortcutFilter : IMessageFilter
    {
        private const int WM_KEYDOWN = 0x100;
        private const int WM_SYSKEYDOWN = 0x104;
        private readonly BarManager manager;

        public ShortcutFilter(BarManager manager)
        {
            this.manager = manager;
        }

        public bool PreFilterMessage(ref Message m)
        {
            if (m.Msg != WM_KEYDOWN && m.Msg != WM_SYSKEYDOWN) return false;
            Keys keys = ((Keys)(int)(long)m.WParam & Keys.KeyCode) | Control.ModifierKeys;
            return manager.ProcessShortcut(Control.FromChildHandle(m.HWnd), keys);
        }
    }
}
