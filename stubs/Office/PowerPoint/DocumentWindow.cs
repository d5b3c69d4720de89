// Stand-in for Microsoft.Office.Interop.PowerPoint.DocumentWindow: the window a presentation is shown in.
namespace Microsoft.Office.Interop.PowerPoint
{
    public class DocumentWindow
    {
        internal DocumentWindow(Presentation doc) { Parent = doc; }

        public Presentation Parent { get; }
        public string Caption { get; set; }
    }
}
