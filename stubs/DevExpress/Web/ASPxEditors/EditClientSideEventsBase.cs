// Stand-in for the DevExpress ASP.NET suite (not served by any registry): EditClientSideEventsBase.
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxEditors
{
    /// <summary>The client-side (JavaScript) event handlers of an editor's properties.</summary>
    public class EditClientSideEventsBase
    {
        public EditClientSideEventsBase(IPropertiesOwner owner)
        {
            Owner = owner;
        }

        public IPropertiesOwner Owner { get; }
    }
}
