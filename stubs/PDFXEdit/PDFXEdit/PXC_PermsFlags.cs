// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXC_PermsFlags enumeration: the permission flags of a protected document.
namespace PDFXEdit
{
    public enum PXC_PermsFlags
    {
        Perm_None = 0,
    }
}
