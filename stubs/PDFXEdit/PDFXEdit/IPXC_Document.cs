// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXC_Document: a PDF document of the editor's core.
namespace PDFXEdit
{
    public interface IPXC_Document
    {
        IPXC_Page Pages(int index);
        PXC_PermStatus AuthorizeWithPassword(string password);
        PXC_PermStatus RequestPermission(PXC_RequestObj obj, PXC_RequestOper oper, int flags = 0);
        void WriteTo(object target, object progress = null, int flags = 0);
        void WriteToFile(string path, object progress = null, int flags = 0);
        IPXC_Font CreateNewFont(string name, int flags, int weight);
        void Close();
    }
}
