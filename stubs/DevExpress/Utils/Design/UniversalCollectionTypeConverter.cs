// Stand-in for the DevExpress ASP.NET suite (not served by any registry): UniversalCollectionTypeConverter.
using System.ComponentModel;

namespace DevExpress.Utils.Design
{
    /// <summary>Designer converter of a collection property: shown as "(Collection)", edited by the collection editor.</summary>
    public class UniversalCollectionTypeConverter : CollectionConverter
    {
    }
}
