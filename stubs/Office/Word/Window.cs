// Stand-in for Microsoft.Office.Interop.Word.Window: the window a document is shown in, with its caption.
namespace Microsoft.Office.Interop.Word
{
    public class Window
    {
        internal Window(Document doc) { Parent = doc; }

        public Document Parent { get; }
        public string Caption { get; set; }
        /// <summary>True once the document's window has closed.</summary>
        internal bool Closed { get; set; }
    }
}
