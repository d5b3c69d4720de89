// Stand-in for the answer of the PDF-XChange editor's save dialog (IPXV_SaveFileDlgRes): the file chosen.
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class SaveFileDlgRes : IPXV_SaveFileDlgRes
    {
        public SaveFileDlgRes(IAFS_Name name) { Name = name; }
        public IAFS_Name Name { get; private set; }
    }
}
