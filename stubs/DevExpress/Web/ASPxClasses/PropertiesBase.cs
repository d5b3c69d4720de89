// Stand-in for the DevExpress ASP.NET suite (not served by any registry): PropertiesBase.
using System;
using System.Web.UI;

namespace DevExpress.Web.ASPxClasses
{
    /// <summary>Settings kept in a state bag; a value equal to its default is not stored (the entry is removed).</summary>
    public class PropertiesBase : IPropertiesOwner
    {
        readonly StateBag viewState = new StateBag();

        public PropertiesBase(IPropertiesOwner owner)
        {
            Owner = owner;
        }

        public IPropertiesOwner Owner { get; }

        protected internal StateBag ViewState { get { return viewState; } }

        protected internal int GetIntProperty(string name, int defaultValue)
        {
            object value = viewState[name];
            return value == null ? defaultValue : (int)value;
        }

        protected internal void SetIntProperty(string name, int defaultValue, int value)
        {
            SetProperty(name, value == defaultValue, value);
        }

        protected internal string GetStringProperty(string name, string defaultValue)
        {
            object value = viewState[name];
            return value == null ? defaultValue : (string)value;
        }

        protected internal void SetStringProperty(string name, string defaultValue, string value)
        {
            SetProperty(name, value == defaultValue, value);
        }

        protected internal object GetEnumProperty(string name, Enum defaultValue)
        {
            object value = viewState[name];
            return value == null ? defaultValue : value;
        }

        protected internal void SetEnumProperty(string name, Enum defaultValue, Enum value)
        {
            SetProperty(name, Equals(value, defaultValue), value);
        }

        void SetProperty(string name, bool isDefault, object value)
        {
            if (isDefault)
                viewState.Remove(name);
            else
                viewState[name] = value;
        }
    }
}
