// Stand-in for the DevExpress ASP.NET suite (not served by any registry): DevExpressWebASPxGridViewLocalizedDescriptionAttribute.
using System;
using System.ComponentModel;

namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A property's description, named by its resource key; with no localized table here the key is the text.</summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class DevExpressWebASPxGridViewLocalizedDescriptionAttribute : DescriptionAttribute
    {
        public DevExpressWebASPxGridViewLocalizedDescriptionAttribute(string resourceName)
            : base(resourceName)
        {
        }
    }
}
