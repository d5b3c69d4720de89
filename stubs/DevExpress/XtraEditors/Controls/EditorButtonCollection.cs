// Stand-in for the DevExpress WinForms suite (not served by any registry): EditorButtonCollection.
using System;
using System.Collections;

namespace DevExpress.XtraEditors.Controls
{
    public class EditorButtonCollection : CollectionBase
    {
        internal Action Changed;

        public EditorButton this[int index] => (EditorButton)List[index];
        public int Add(EditorButton button) => List.Add(button);
        public void AddRange(EditorButton[] buttons) { foreach (var b in buttons) List.Add(b); }
        public void Insert(int index, EditorButton button) => List.Insert(index, button);
        public void Remove(EditorButton button) => List.Remove(button);
        public int IndexOf(EditorButton button) => List.IndexOf(button);
        public bool Contains(EditorButton button) => List.Contains(button);

        public void Assign(EditorButtonCollection source)
        {
            Clear();
            if (source != null) foreach (EditorButton b in source) List.Add(b);
        }

        protected override void OnInsertComplete(int index, object value)
        {
            var b = (EditorButton)value; b.Collection = this; b.Changed = () => Changed?.Invoke(); Changed?.Invoke();
        }
        protected override void OnRemoveComplete(int index, object value) { ((EditorButton)value).Collection = null; Changed?.Invoke(); }
        protected override void OnClearComplete() { Changed?.Invoke(); }
    }
}
