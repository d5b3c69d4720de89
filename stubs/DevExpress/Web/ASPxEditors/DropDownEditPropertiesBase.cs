// Stand-in for the DevExpress ASP.NET suite (not served by any registry): DropDownEditPropertiesBase.
using System.Globalization;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxEditors
{
    /// <summary>Properties of a drop-down editor. Made for an editor, it becomes that editor's Properties.</summary>
    public abstract class DropDownEditPropertiesBase : PropertiesBase
    {
        DropDownWindowStyle dropDownWindowStyle;
        EditClientSideEventsBase clientSideEvents;

        protected DropDownEditPropertiesBase(IPropertiesOwner owner)
            : base(owner)
        {
            var edit = owner as ASPxEditBase;
            if (edit != null)
                edit.Properties = this;
        }

        /// <summary>Made on first use by the derived class's CreateClientSideEvents, then kept.</summary>
        public EditClientSideEventsBase ClientSideEvents
        {
            get
            {
                if (clientSideEvents == null)
                    clientSideEvents = CreateClientSideEvents();
                return clientSideEvents;
            }
        }

        protected DropDownWindowStyle DropDownWindowStyleInternal
        {
            get
            {
                if (dropDownWindowStyle == null)
                    dropDownWindowStyle = new DropDownWindowStyle();
                return dropDownWindowStyle;
            }
        }

        /// <summary>The drop-down window's style before any setting: a blank style.</summary>
        protected AppearanceStyleBase GetDefaultDropDownWindowStyleInternal()
        {
            return new DropDownWindowStyle();
        }

        /// <summary>Whether the page's UI culture writes right to left.</summary>
        public bool IsRightToLeft()
        {
            return CultureInfo.CurrentUICulture.TextInfo.IsRightToLeft;
        }

        protected abstract ASPxEditBase CreateEditInstance();

        protected abstract EditClientSideEventsBase CreateClientSideEvents();
    }
}
