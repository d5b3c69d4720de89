// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewEditingSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's editing settings.</summary>
    public class ASPxGridViewEditingSettings
    {
    }
}
