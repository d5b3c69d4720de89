// Stand-in for the DevExpress WinForms suite (not served by any registry): LookAndFeelHelper.
using System.Windows.Forms;

namespace DevExpress.LookAndFeel
{
    public static class LookAndFeelHelper
    {
        /// <summary>Tells every open form that the default look and feel changed (they repaint).</summary>
        public static void ForceDefaultLookAndFeelChanged()
        {
            foreach (Form f in Application.OpenForms) f.Invalidate(true);
        }
    }
}
