// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewPopupControlSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's popup settings.</summary>
    public class ASPxGridViewPopupControlSettings
    {
    }
}
