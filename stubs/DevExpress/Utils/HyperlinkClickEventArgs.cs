// Stand-in for the DevExpress WinForms suite (not served by any registry): HyperlinkClickEventArgs.
using System;

namespace DevExpress.Utils
{
    public class HyperlinkClickEventArgs : EventArgs
    {
        public string Link { get; set; }
        public string Text { get; set; }
    }
}
