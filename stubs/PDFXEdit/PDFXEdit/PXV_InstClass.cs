// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXV_InstClass: an editor instance made without a control
// (the client uses it to open, optimise and convert documents).
namespace PDFXEdit
{
    public class PXV_InstClass : PDFXEditStandIn.PxvInst
    {
    }
}
