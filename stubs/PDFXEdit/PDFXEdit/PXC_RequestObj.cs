// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXC_RequestObj enumeration: what a permission request is about.
namespace PDFXEdit
{
    public enum PXC_RequestObj
    {
        ReqObj_Document = 1,
    }
}
