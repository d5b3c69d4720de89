// Stand-in for the DevExpress ASP.NET suite (not served by any registry): SelectionStrategyOwner.
using DevExpress.Web.ASPxEditors;

namespace DevExpress.Web.ASPxGridLookup.Internal
{
    /// <summary>Makes the selection strategy of a grid lookup's properties, on the lookup's grid.</summary>
    public class SelectionStrategyOwner
    {
        readonly DropDownEditPropertiesBase properties;
        SelectionStrategyBase selectionStrategy;

        public SelectionStrategyOwner(DropDownEditPropertiesBase properties)
        {
            this.properties = properties;
        }

        public SelectionStrategyBase SelectionStrategy
        {
            get
            {
                if (selectionStrategy == null)
                    selectionStrategy = new SelectionStrategyBase(((ASPxGridLookup)properties.Owner).GridView);
                return selectionStrategy;
            }
        }
    }
}
