// Stand-in for the DevExpress WinForms suite (not served by any registry): TokenEditToken.
namespace DevExpress.XtraEditors
{
    /// <summary>A token: the text shown and the value it stands for.</summary>
    public class TokenEditToken
    {
        public TokenEditToken() { }
        public TokenEditToken(object value) : this(System.Convert.ToString(value), value) { }
        public TokenEditToken(string description, object value) { Description = description; Value = value; }
        public string Description { get; set; }
        public object Value { get; set; }
        public override string ToString() => Description;
    }
}
