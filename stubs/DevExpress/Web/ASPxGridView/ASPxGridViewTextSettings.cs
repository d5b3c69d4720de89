// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewTextSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's texts.</summary>
    public class ASPxGridViewTextSettings
    {
    }
}
