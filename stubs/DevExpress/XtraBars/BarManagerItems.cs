// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarManagerItems, the items a BarManager owns.
using System.Collections;
using System.Collections.Generic;

namespace DevExpress.XtraBars
{
    public class BarManagerItems : IEnumerable
    {
        private readonly List<BarItem> list = new List<BarItem>();
        private readonly BarManager manager;

        internal BarManagerItems(BarManager manager)
        {
            this.manager = manager;
        }

        public int Count
        {
            get { return list.Count; }
        }

        public BarItem this[int index]
        {
            get { return list[index]; }
        }

        public BarItem this[string name]
        {
            get { return list.Find(i => i.Name == name); }
        }

        public void Add(BarItem item)
        {
            if (list.Contains(item)) return;
            list.Add(item);
            item.SetManager(manager);
            item.UpdateUI();
        }

        public void AddRange(BarItem[] items)
        {
            foreach (BarItem item in items) Add(item);
        }

        public void Remove(BarItem item)
        {
            if (list.Remove(item) && item.Manager == manager) item.SetManager(null);
        }

        public bool Contains(BarItem item)
        {
            return list.Contains(item);
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }

        internal BarItem[] ToArray()
        {
            return list.ToArray();
        }
    }
}
