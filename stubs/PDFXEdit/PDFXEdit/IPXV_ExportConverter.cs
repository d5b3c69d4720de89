// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_ExportConverter: a converter from PDF to another format.
namespace PDFXEdit
{
    public interface IPXV_ExportConverter
    {
        string ID { get; }
        void Convert(IPXV_Inst inst, IPXC_Document doc, IAFS_File file, int flags, ICab options, object progress = null, int parent = 0, object reserved = null, object data = null);
    }
}
