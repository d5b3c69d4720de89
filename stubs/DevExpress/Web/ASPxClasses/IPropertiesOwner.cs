// Stand-in for the DevExpress ASP.NET suite (not served by any registry): IPropertiesOwner.
namespace DevExpress.Web.ASPxClasses
{
    /// <summary>What a properties object belongs to: an editor, or another properties object.</summary>
    public interface IPropertiesOwner
    {
    }
}
