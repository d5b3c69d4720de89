// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxEditBase.
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxEditors
{
    /// <summary>A web editor control; Properties is the properties object made for it (its owner).</summary>
    public class ASPxEditBase : WebControl, IPropertiesOwner
    {
        public DropDownEditPropertiesBase Properties { get; internal set; }
    }
}
