// Stand-in for Microsoft.Office.Tools.CustomTaskPane: a user control shown beside a document
// window, with its title, visibility, width and where it is docked; once its window has closed,
// Window is Nothing.
using System;
using System.Windows.Forms;

namespace Microsoft.Office.Tools
{
    public class CustomTaskPane : IDisposable
    {
        private readonly object window;

        internal CustomTaskPane(UserControl control, string title, object window)
        {
            Control = control;
            Title = title;
            this.window = window;
        }

        public UserControl Control { get; }
        public string Title { get; }
        public object Window => (window as Microsoft.Office.Interop.Word.Window)?.Closed == true ? null : window;
        public Microsoft.Office.Core.MsoCTPDockPosition DockPosition { get; set; } = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionRight;
        public Microsoft.Office.Core.MsoCTPDockPositionRestrict DockPositionRestrict { get; set; }
        public bool Visible { get; set; }
        public int Width { get; set; } = 300;
        public event EventHandler VisibleChanged;

        internal void SetVisible(bool value)
        {
            Visible = value;
            VisibleChanged?.Invoke(this, EventArgs.Empty);
        }

        public void Dispose() => Control.Dispose();
    }
}
