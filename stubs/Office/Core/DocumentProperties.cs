// Stand-in for Microsoft.Office.Core.DocumentProperties: a document's built-in properties; Parent
// is the document they belong to.
namespace Microsoft.Office.Core
{
    public class DocumentProperties
    {
        public DocumentProperties(object parent) { Parent = parent; }

        public object Parent { get; }
    }
}
