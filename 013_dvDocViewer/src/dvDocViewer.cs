/*
 * Declares delegate signatures for checkout and full-screen events, both taking a
 * DocumentCheckoutArg, plus enums for a document's load outcome and the mouse interaction mode,
 * inside a partial user control.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
using DevExpress.XtraBars;
using DVCommon.Events;
using System.Drawing.Imaging;
using System.Security.AccessControl;
using DevExpress.Office.Layout;
using DVCommon;
using DevExpress.XtraRichEdit;
using DevExpress.Office.History;

namespace dvDocViewer
{
    public partial class dvDocViewer : UserControl
    {
        public delegate void DocumentCheckoutEventHandler(DocumentCheckoutArg e);
        public delegate void ShowFullScreenEventHandler(DocumentCheckoutArg e);

        /// <summary>
        /// Members start at 1, so an unset (zero) DocumentLoadStatus matches no named member.
        /// </summary>
        public enum DocumentLoadStatus
        {
            Success = 1,
            PasswordProtectred = 2,
            NoPreview = 3
        }

        private enum MouseMode
        {
            MouseModeDefault = 0,
            MouseModeWindowLeveling = 1
        }
    }
}
