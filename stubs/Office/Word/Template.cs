// Stand-in for Microsoft.Office.Interop.Word.Template: the template a document is based on (Word's
// Normal template unless another one is given).
namespace Microsoft.Office.Interop.Word
{
    public class Template
    {
        internal const string NormalName = "Normal.dotm";

        internal Template(string fullName) { FullName = fullName; }

        public string FullName { get; }
        public string Name => System.IO.Path.GetFileName(FullName);
    }
}
