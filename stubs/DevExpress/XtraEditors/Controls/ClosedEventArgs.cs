// Stand-in for the DevExpress WinForms suite (not served by any registry): ClosedEventArgs.
using System;
using DevExpress.XtraEditors.PopupForm;

namespace DevExpress.XtraEditors.Controls
{
    public class ClosedEventArgs : EventArgs
    {
        public ClosedEventArgs(PopupCloseMode closeMode) { CloseMode = closeMode; }
        public PopupCloseMode CloseMode { get; }
    }
}
