// Stand-in for the DevExpress ASP.NET suite (not served by any registry): DropDownWindowStyle.
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxEditors
{
    /// <summary>The style of an editor's drop-down window.</summary>
    public class DropDownWindowStyle : AppearanceStyleBase
    {
    }
}
