// Stand-in for Microsoft.Office.Interop.Word.Window: the window a document is shown in.
namespace Microsoft.Office.Interop.Word
{
    public class Window
    {
        internal Window(Document doc) { Parent = doc; }

        public Document Parent { get; }
        public string Caption { get; set; }
    }
}
