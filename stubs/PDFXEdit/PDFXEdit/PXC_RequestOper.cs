// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXC_RequestOper enumeration: the operation a permission request asks for.
namespace PDFXEdit
{
    public enum PXC_RequestOper
    {
        ReqOper_Copy = 4,
    }
}
