// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXS_Inst: the editor's structure extension (names as atoms).
namespace PDFXEdit
{
    public interface IPXS_Inst
    {
        int StrToAtom(string name);
    }
}
