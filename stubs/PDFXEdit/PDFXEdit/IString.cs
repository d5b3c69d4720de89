// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IString: a string object of the SDK (a path, a key).
namespace PDFXEdit
{
    public interface IString
    {
        string Value { get; set; }
    }
}
