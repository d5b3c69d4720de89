// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraTabPageCollection.
using System;
using System.Collections;

namespace DevExpress.XtraTab
{
    /// <summary>All pages of a tab control, hidden ones included; the visible ones are the real TabControl's pages.</summary>
    public class XtraTabPageCollection : CollectionBase
    {
        readonly XtraTabControl owner;

        internal XtraTabPageCollection(XtraTabControl owner) { this.owner = owner; }

        public XtraTabPage this[int index] => (XtraTabPage)List[index];
        public int Add(XtraTabPage page) => List.Add(page);
        public XtraTabPage Add(string text) { var p = new XtraTabPage { Text = text }; List.Add(p); return p; }
        public XtraTabPage Add() => Add("");
        public void AddRange(XtraTabPage[] pages) { foreach (var p in pages) if (!List.Contains(p)) List.Add(p); }
        public void Insert(int index, XtraTabPage page) => List.Insert(index, page);
        public void Remove(XtraTabPage page) => List.Remove(page);
        public int IndexOf(XtraTabPage page) => List.IndexOf(page);
        public bool Contains(XtraTabPage page) => List.Contains(page);

        protected override void OnInsertComplete(int index, object value) { ((XtraTabPage)value).Owner = owner; owner.SyncPages(); }
        protected override void OnRemoveComplete(int index, object value) { ((XtraTabPage)value).Owner = null; owner.SyncPages(); }
        protected override void OnClear() { foreach (XtraTabPage p in List) p.Owner = null; }
        protected override void OnClearComplete() { owner.SyncPages(); }
    }
}
