// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewLoadingPanelSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's loading panel settings.</summary>
    public class ASPxGridViewLoadingPanelSettings
    {
    }
}
