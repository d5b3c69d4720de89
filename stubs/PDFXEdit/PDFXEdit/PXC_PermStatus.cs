// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXC_PermStatus enumeration: the answer to a permission request.
namespace PDFXEdit
{
    public enum PXC_PermStatus
    {
        Perm_ReqDenied = 0,
        Perm_ReqGranted = 1,
    }
}
