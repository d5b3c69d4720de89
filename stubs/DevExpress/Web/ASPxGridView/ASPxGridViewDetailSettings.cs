// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewDetailSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's master-detail settings.</summary>
    public class ASPxGridViewDetailSettings
    {
    }
}
