// Stand-in for the DevExpress ASP.NET suite (not served by any registry): AutoFormatDisableAttribute.
using System;

namespace DevExpress.Web.ASPxClasses
{
    /// <summary>Marks a property that the designer's auto format leaves alone.</summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class AutoFormatDisableAttribute : Attribute
    {
    }
}
