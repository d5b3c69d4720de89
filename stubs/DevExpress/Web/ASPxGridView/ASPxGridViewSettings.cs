// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's display settings.</summary>
    public class ASPxGridViewSettings
    {
    }
}
