// Stand-in for the DevExpress WinForms suite (not served by any registry): UniversalCollectionTypeConverter.
using System.ComponentModel;

namespace DevExpress.Utils.Design
{
    /// <summary>Type converter for collection properties (shows "(Collection)" in property grids).</summary>
    public class UniversalCollectionTypeConverter : CollectionConverter
    {
    }
}
