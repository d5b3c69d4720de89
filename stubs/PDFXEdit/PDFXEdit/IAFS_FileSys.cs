// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IAFS_FileSys: the editor's file system.
namespace PDFXEdit
{
    public interface IAFS_FileSys
    {
        IAFS_Name StringToName(string path, int flags = 0, object baseName = null);
        string NameToString(IAFS_Name name, int flags = 0, object baseName = null);
        IAFS_File OpenFile(IAFS_Name name, int flags, object progress = null, object reserved = null);
    }
}
