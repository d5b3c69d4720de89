// Stand-in for the DevExpress WinForms suite (not served by any registry): TokenEditHitInfo.
namespace DevExpress.XtraEditors
{
    /// <summary>What is at a point of a token editor.</summary>
    public class TokenEditHitInfo
    {
        internal TokenEditHitInfo(TokenEditToken token) { Token = token; }
        public TokenEditToken Token { get; }
        public bool InToken => Token != null;
    }
}
