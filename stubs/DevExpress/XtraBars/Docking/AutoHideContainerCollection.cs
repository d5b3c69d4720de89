// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.AutoHideContainerCollection.
using System.Collections.Generic;

namespace DevExpress.XtraBars.Docking
{
    public class AutoHideContainerCollection
    {
        private readonly List<AutoHideContainer> containers;

        internal AutoHideContainerCollection(List<AutoHideContainer> containers)
        {
            this.containers = containers;
        }

        public int Count
        {
            get { return containers.Count; }
        }

        public void AddRange(AutoHideContainer[] items)
        {
            containers.AddRange(items);
        }
    }
}
