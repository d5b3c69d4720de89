// Stand-in for the DevExpress ASP.NET suite (not served by any registry): AutoFormatEnableAttribute.
using System;

namespace DevExpress.Web.ASPxClasses
{
    /// <summary>Marks a property that the designer's auto format sets.</summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class AutoFormatEnableAttribute : Attribute
    {
    }
}
