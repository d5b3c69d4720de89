// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Bars, the bars of a BarManager.
using System.Collections;
using System.Collections.Generic;

namespace DevExpress.XtraBars
{
    public class Bars : IEnumerable
    {
        private readonly List<Bar> list = new List<Bar>();
        private readonly BarManager manager;

        internal Bars(BarManager manager)
        {
            this.manager = manager;
        }

        public int Count
        {
            get { return list.Count; }
        }

        public Bar this[int index]
        {
            get { return list[index]; }
        }

        public Bar this[string name]
        {
            get { return list.Find(b => b.BarName == name); }
        }

        public void Add(Bar bar)
        {
            if (list.Contains(bar)) return;
            list.Add(bar);
            bar.Manager = manager;
            manager.Relayout();
        }

        public void AddRange(Bar[] bars)
        {
            foreach (Bar bar in bars) Add(bar);
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }

        internal Bar[] ToArray()
        {
            return list.ToArray();
        }
    }
}
