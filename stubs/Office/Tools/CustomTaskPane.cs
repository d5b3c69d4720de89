// Stand-in for Microsoft.Office.Tools.CustomTaskPane: a user control shown beside a document
// window, with its title and visibility.
using System;
using System.Windows.Forms;

namespace Microsoft.Office.Tools
{
    public class CustomTaskPane : IDisposable
    {
        internal CustomTaskPane(UserControl control, string title, object window)
        {
            Control = control;
            Title = title;
            Window = window;
        }

        public UserControl Control { get; }
        public string Title { get; }
        public object Window { get; }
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
