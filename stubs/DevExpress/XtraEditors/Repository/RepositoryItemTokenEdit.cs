// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemTokenEdit.
using System.Collections.Generic;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTokenEdit : RepositoryItemTextEdit
    {
        readonly TokenEditTokenCollection tokens = new TokenEditTokenCollection();

        public event TokenEditTokenClickEventHandler TokenClick;

        public RepositoryItemTokenEdit() { tokens.Changed = OnPropertiesChanged; }

        public override string EditorTypeName => "TokenEdit";
        public TokenEditTokenCollection Tokens => tokens;
        /// <summary>Texts that end a typed token (default ",").</summary>
        public List<string> Separators { get; } = new List<string>();
        public TokenEditMode EditMode { get; set; }
        public TokenEditAutoHeightMode AutoHeightMode { get; set; }
        public bool DeleteTokenOnGlyphClick { get; set; }
        public bool ShowTokenGlyph { get; set; }
        public int MaxExpandLines { get; set; }

        internal char[] SeparatorChars
        {
            get
            {
                var l = new List<char>();
                foreach (var s in Separators) if (!string.IsNullOrEmpty(s)) l.Add(s[0]);
                if (l.Count == 0) l.Add(',');
                return l.ToArray();
            }
        }

        internal void RaiseTokenClick(object sender, TokenEditTokenClickEventArgs e)
        {
            if (EventsLocked) return;
            TokenClick?.Invoke(sender ?? OwnerEdit, e);
            (Source as RepositoryItemTokenEdit)?.TokenClick?.Invoke(sender ?? OwnerEdit, e);
        }
    }
}
