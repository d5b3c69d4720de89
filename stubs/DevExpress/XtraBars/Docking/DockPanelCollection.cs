// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockPanelCollection.
using System;
using System.Collections.Generic;

namespace DevExpress.XtraBars.Docking
{
    public class DockPanelCollection
    {
        private readonly List<DockPanel> panels;
        private readonly Action changed;

        internal DockPanelCollection(List<DockPanel> panels, Action changed)
        {
            this.panels = panels;
            this.changed = changed;
        }

        public int Count
        {
            get { return panels.Count; }
        }

        public DockPanel this[int index]
        {
            get { return panels[index]; }
        }

        public void AddRange(DockPanel[] items)
        {
            panels.AddRange(items);
            changed();
        }
    }
}
