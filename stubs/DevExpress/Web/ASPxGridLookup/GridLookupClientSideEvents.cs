// Stand-in for the DevExpress ASP.NET suite (not served by any registry): GridLookupClientSideEvents.
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxEditors;

namespace DevExpress.Web.ASPxGridLookup
{
    /// <summary>The client-side event handlers of a grid lookup's properties.</summary>
    public class GridLookupClientSideEvents : EditClientSideEventsBase
    {
        public GridLookupClientSideEvents(IPropertiesOwner owner)
            : base(owner)
        {
        }
    }
}
