// Stand-in for the VSPDFEditorX ActiveX's VSPDFEditorX.TxVSPDFSaveMode enumeration: how SaveEx writes the file (every mode writes the whole document).
namespace VSPDFEditorX
{
    public enum TxVSPDFSaveMode
    {
        VSPDFSaveModeDefault = 0,
        saveDefault = 0,
        sm_Default = 0,
        vsspdfSaveDefault = 0,
        vsSaveFree = 1,
    }
}
