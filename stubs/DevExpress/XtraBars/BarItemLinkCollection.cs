// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarItemLinkCollection, the links of a bar, menu or submenu.
using System;
using System.Collections;
using System.Collections.Generic;

namespace DevExpress.XtraBars
{
    public class BarItemLinkCollection : IEnumerable
    {
        private readonly List<BarItemLink> links = new List<BarItemLink>();
        private readonly Action changed;
        private int updating;
        private bool pending;

        internal BarItemLinkCollection(object owner, Action changed)
        {
            Owner = owner;
            this.changed = changed;
        }

        internal object Owner { get; private set; }

        public int Count
        {
            get { return links.Count; }
        }

        public BarItemLink this[int index]
        {
            get { return links[index]; }
        }

        public BarItemLink Add(BarItem item)
        {
            return Insert(links.Count, item);
        }

        public BarItemLink Add(BarItem item, bool beginGroup)
        {
            BarItemLink link = Add(item);
            link.BeginGroup = beginGroup;
            return link;
        }

        public void AddRange(BarItem[] items)
        {
            BeginUpdate();
            try
            {
                foreach (BarItem item in items) Add(item);
            }
            finally
            {
                EndUpdate();
            }
        }

        public BarItemLink Insert(int index, BarItem item)
        {
            if (item == null) throw new ArgumentNullException("item");
            BarItemLink link = new BarItemLink(item, this);
            links.Insert(index, link);
            item.AddLink(link);
            OnChanged();
            return link;
        }

        public BarItemLink Insert(BarItemLink before, BarItem item)
        {
            int index = before == null ? -1 : links.IndexOf(before);
            return Insert(index < 0 ? links.Count : index, item);
        }

        public void Remove(BarItemLink link)
        {
            if (link == null || !links.Remove(link)) return;
            link.Item.RemoveLink(link);
            link.Links = null;
            OnChanged();
        }

        public void Remove(BarItem item)
        {
            foreach (BarItemLink link in links.ToArray())
            {
                if (link.Item == item) Remove(link);
            }
        }

        public void RemoveAt(int index)
        {
            Remove(links[index]);
        }

        public void Clear()
        {
            if (links.Count == 0) return;
            foreach (BarItemLink link in links)
            {
                link.Item.RemoveLink(link);
                link.Links = null;
            }
            links.Clear();
            OnChanged();
        }

        public bool Contains(BarItem item)
        {
            return links.Exists(l => l.Item == item);
        }

        public int IndexOf(BarItemLink link)
        {
            return links.IndexOf(link);
        }

        public IEnumerator GetEnumerator()
        {
            return links.GetEnumerator();
        }

        internal BarItemLink[] ToArray()
        {
            return links.ToArray();
        }

        internal void BeginUpdate()
        {
            updating++;
        }

        internal void EndUpdate()
        {
            if (--updating == 0 && pending)
            {
                pending = false;
                OnChanged();
            }
        }

        internal void OnChanged()
        {
            if (updating > 0)
            {
                pending = true;
                return;
            }
            if (changed != null) changed();
        }
    }
}
