// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockManager, which puts its root dock
// panels on its form, inside the controls that must stay at the form's edges (bar dock controls, status bars ...).
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Docking
{
    public class DockManager : Component, ISupportInitialize
    {
        private readonly List<DockPanel> rootPanels = new List<DockPanel>();
        private readonly List<AutoHideContainer> autoHideContainers = new List<AutoHideContainer>();
        private readonly List<string> topZIndexControls = new List<string>();
        private Control form;
        private int initializing;
        private readonly HashSet<DockPanel> watched = new HashSet<DockPanel>();

        // The panel the user works in changed (a root panel took the focus).
        public event System.EventHandler<ActivePanelChangedEventArgs> ActivePanelChanged;

        public DockManager()
        {
        }

        public DockManager(IContainer container) : this()
        {
            if (container != null) container.Add(this);
        }

        public Control Form
        {
            get { return form; }
            set { form = value; PlacePanels(); }
        }

        public object MenuManager { get; set; }
        public BarAndDockingController Controller { get; set; }

        public DockPanelCollection RootPanels
        {
            get { return new DockPanelCollection(rootPanels, PlacePanels); }
        }

        public AutoHideContainerCollection AutoHideContainers
        {
            get { return new AutoHideContainerCollection(autoHideContainers); }
        }

        public StringCollectionList TopZIndexControls
        {
            get { return new StringCollectionList(topZIndexControls, PlacePanels); }
        }

        public void BeginInit()
        {
            initializing++;
        }

        public void EndInit()
        {
            if (initializing > 0) initializing--;
            PlacePanels();
        }

        // Adds the root panels to the form, docked after (inside) the edge controls TopZIndexControls names.
        private void PlacePanels()
        {
            if (initializing > 0 || form == null) return;
            foreach (DockPanel panel in rootPanels)
            {
                // Only root panels raise ActivePanelChanged here, and only when focus enters them;
                // DevExpress tracks activation of every panel it manages.
                if (watched.Add(panel)) panel.Enter += delegate { ActivePanelChanged?.Invoke(this, new ActivePanelChangedEventArgs(panel)); };
                if (panel.Parent == null) form.Controls.Add(panel);
                if (panel.Parent != form) continue;
                int edge = -1;
                foreach (Control control in form.Controls)
                {
                    if (control == panel || !StaysAtEdge(control)) continue;
                    int index = form.Controls.GetChildIndex(control);
                    if (edge < 0 || index < edge) edge = index;
                }
                if (edge >= 0 && form.Controls.GetChildIndex(panel) > edge) form.Controls.SetChildIndex(panel, edge);
            }
        }

        private bool StaysAtEdge(Control control)
        {
            for (System.Type type = control.GetType(); type != null; type = type.BaseType)
            {
                if (topZIndexControls.Contains(type.FullName)) return true;
            }
            return false;
        }
    }
}
