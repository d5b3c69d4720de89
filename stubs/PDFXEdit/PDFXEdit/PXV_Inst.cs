// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXV_Inst: the editor instance (coclass interface).
namespace PDFXEdit
{
    public interface PXV_Inst : IPXV_Inst
    {
    }
}
