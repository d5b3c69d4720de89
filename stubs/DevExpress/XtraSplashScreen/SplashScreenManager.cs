// Stand-in for the DevExpress WinForms suite (not served by any registry): SplashScreenManager.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraSplashScreen
{
    /// <summary>Shows and closes a wait form (a small non-blocking window) for long operations.</summary>
    public class SplashScreenManager
    {
        static Form waitForm;

        public static void ShowWaitForm() { ShowDefaultWaitForm("", "Please wait..."); }

        public static void ShowDefaultWaitForm(string caption, string description)
        {
            CloseWaitForm();
            waitForm = new DevExpress.Utils.WaitDialogForm(caption, description, new Size(220, 60));
        }

        public static void CloseWaitForm()
        {
            if (waitForm != null && !waitForm.IsDisposed) waitForm.Close();
            waitForm = null;
        }

        public static bool IsSplashFormVisible => waitForm != null && !waitForm.IsDisposed && waitForm.Visible;
    }
}
