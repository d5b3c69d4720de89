// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXV_ActionTriggerClass enumeration: what triggers a script.
namespace PDFXEdit
{
    public enum PXV_ActionTriggerClass
    {
        pxv_ATC_VIEW = 0,
    }
}
