// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewCustomizationWindowSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's customization window settings.</summary>
    public class ASPxGridViewCustomizationWindowSettings
    {
    }
}
