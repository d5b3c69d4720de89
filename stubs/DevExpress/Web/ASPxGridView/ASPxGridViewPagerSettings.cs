// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewPagerSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's pager settings.</summary>
    public class ASPxGridViewPagerSettings
    {
    }
}
