// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IOperation: an editor operation with its parameters.
namespace PDFXEdit
{
    public interface IOperation
    {
        ICab Params { get; }
        void Do(int flags = 0);
    }
}
