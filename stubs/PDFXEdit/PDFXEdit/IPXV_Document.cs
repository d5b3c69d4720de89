// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_Document: a document open in the editor.
namespace PDFXEdit
{
    public interface IPXV_Document
    {
        IPXC_Document CoreDoc { get; }
        bool Modified { get; }
        IPXV_DocActiveView ActiveView { get; }
        void Save(object target = null, int flags = 0, object a = null, object b = null, object c = null, object d = null, object e = null, int f = 0);
        void Close(int flags = 0);
    }
}
