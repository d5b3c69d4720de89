// Stand-in for the DevExpress ASP.NET suite (not served by any registry): GridLookupSelectionMode.
namespace DevExpress.Web.ASPxGridLookup
{
    public enum GridLookupSelectionMode
    {
        Single,
        Multiple
    }
}
