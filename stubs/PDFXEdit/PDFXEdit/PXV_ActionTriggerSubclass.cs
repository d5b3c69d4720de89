// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXV_ActionTriggerSubclass enumeration: the trigger of a script within its class.
namespace PDFXEdit
{
    public enum PXV_ActionTriggerSubclass
    {
        pxv_ATS_VIEW_SEARCH = 0,
    }
}
