// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXC_SecurityPermissions enumeration: the security permissions of a protected document.
namespace PDFXEdit
{
    public enum PXC_SecurityPermissions
    {
        Perm_AllowNone = 0,
    }
}
