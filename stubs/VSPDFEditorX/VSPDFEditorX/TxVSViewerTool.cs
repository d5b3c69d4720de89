// Stand-in for the VSPDFEditorX ActiveX's VSPDFEditorX.TxVSViewerTool enumeration: what a mouse drag does in the editor.
namespace VSPDFEditorX
{
    public enum TxVSViewerTool
    {
        vspdviewNone = 0,
        vsVTSelect = 1,
        VSPDFViewerHand = 2,
        vsvtPDFEElement = 3,
        vsToolObjectEdit = 4,
        VSCT_MOVEDOC = 256,
        VSCT_MOVEOBJECT = 257,
        VSCT_CREATELINE = 260,
        VSCT_CREATERECTANGLE = 261,
        VSCT_CREATEELLIPSE = 262,
        VSCT_CREATETEXT = 264,
        VSCT_CREATEHILIGHT = 268,
    }
}
