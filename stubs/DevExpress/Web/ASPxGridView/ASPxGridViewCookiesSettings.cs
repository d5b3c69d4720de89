// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewCookiesSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's cookie settings.</summary>
    public class ASPxGridViewCookiesSettings
    {
    }
}
