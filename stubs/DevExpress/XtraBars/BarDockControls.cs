// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarDockControls, the dock controls of a BarManager.
using System.Collections;
using System.Collections.Generic;

namespace DevExpress.XtraBars
{
    public class BarDockControls : IEnumerable
    {
        private readonly List<BarDockControl> list = new List<BarDockControl>();
        private readonly BarManager manager;

        internal BarDockControls(BarManager manager)
        {
            this.manager = manager;
        }

        public int Count
        {
            get { return list.Count; }
        }

        public BarDockControl this[int index]
        {
            get { return list[index]; }
        }

        public void Add(BarDockControl control)
        {
            if (list.Contains(control)) return;
            list.Add(control);
            if (control.Manager != manager) control.Manager = manager;
            manager.Relayout();
        }

        public bool Contains(BarDockControl control)
        {
            return list.Contains(control);
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }

        internal BarDockControl[] ToArray()
        {
            return list.ToArray();
        }
    }
}
