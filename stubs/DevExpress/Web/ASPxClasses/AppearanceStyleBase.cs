// Stand-in for the DevExpress ASP.NET suite (not served by any registry): AppearanceStyleBase.
using System.Web.UI.WebControls;

namespace DevExpress.Web.ASPxClasses
{
    /// <summary>A web style (colours, font, border, size) rendered on a control part.</summary>
    public class AppearanceStyleBase : Style
    {
    }
}
