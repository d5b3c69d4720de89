// Stand-in for the DevExpress WinForms suite (not served by any registry): TokenEditTokenCollection.
using System.Collections;

namespace DevExpress.XtraEditors
{
    /// <summary>The tokens an editor knows.</summary>
    public class TokenEditTokenCollection : CollectionBase
    {
        internal System.Action Changed;
        public TokenEditToken this[int index] => (TokenEditToken)List[index];
        public int Add(TokenEditToken token) => List.Add(token);
        public void AddRange(TokenEditToken[] tokens) { foreach (var t in tokens) List.Add(t); }
        public void Remove(TokenEditToken token) => List.Remove(token);
        public bool Contains(TokenEditToken token) => List.Contains(token);

        /// <summary>The token with that value (compared as text), or null.</summary>
        public TokenEditToken FindByValue(object value)
        {
            foreach (TokenEditToken t in List) if (Equals(t.Value, value) || System.Convert.ToString(t.Value) == System.Convert.ToString(value)) return t;
            return null;
        }

        protected override void OnInsertComplete(int index, object value) => Changed?.Invoke();
        protected override void OnRemoveComplete(int index, object value) => Changed?.Invoke();
        protected override void OnClearComplete() => Changed?.Invoke();
    }
}
