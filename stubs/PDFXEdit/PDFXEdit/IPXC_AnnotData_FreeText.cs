// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXC_AnnotData_FreeText: the data of a free-text annotation.
namespace PDFXEdit
{
    public interface IPXC_AnnotData_FreeText : IPXC_AnnotData
    {
        string Contents { get; set; }
        IPXC_Font DefaultFont { get; set; }
        double DefaultFontSize { get; set; }
        object Color { get; set; }
    }
}
