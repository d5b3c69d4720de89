// Stand-in for Microsoft.Office.Tools.CustomTaskPaneCollection: the add-in's task panes (Add makes
// one for a user control and a document window, Remove takes it away).
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.Office.Tools
{
    /// <summary>
    /// Keeps panes in a list: Add appends and returns a new pane; Remove disposes it, then drops
    /// it.
    /// </summary>
    public class CustomTaskPaneCollection : Component, ISupportInitialize, IEnumerable
    {
        private readonly List<CustomTaskPane> panes = new List<CustomTaskPane>();

        public int Count => panes.Count;
        public CustomTaskPane this[int index] => panes[index];

        public CustomTaskPane Add(UserControl control, string title) => Add(control, title, null);

        public CustomTaskPane Add(UserControl control, string title, object window)
        {
            var pane = new CustomTaskPane(control, title, window);
            panes.Add(pane);
            return pane;
        }

        public bool Remove(CustomTaskPane customTaskPane)
        {
            customTaskPane.Dispose();
            return panes.Remove(customTaskPane);
        }

        public void RemoveAt(int index) => Remove(panes[index]);

        public void BeginInit() { }
        public void EndInit() { }
        public IEnumerator GetEnumerator() => panes.ToArray().GetEnumerator();
    }
}
