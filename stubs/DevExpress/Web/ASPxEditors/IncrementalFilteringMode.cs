// Stand-in for the DevExpress ASP.NET suite (not served by any registry): IncrementalFilteringMode.
namespace DevExpress.Web.ASPxEditors
{
    public enum IncrementalFilteringMode
    {
        None,
        StartsWith,
        Contains
    }
}
