// Stand-in for the DevExpress WinForms suite (not served by any registry): TokenEditTokenClickEventArgs.
using System;

namespace DevExpress.XtraEditors
{
    public class TokenEditTokenClickEventArgs : EventArgs
    {
        public TokenEditTokenClickEventArgs(TokenEditToken token) { Token = token; }
        public TokenEditToken Token { get; }
        public string Description => Token?.Description;
        public object Value => Token?.Value;
    }
}
