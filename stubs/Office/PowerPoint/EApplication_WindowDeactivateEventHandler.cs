// Stand-in for Microsoft.Office.Interop.PowerPoint.EApplication_WindowDeactivateEventHandler: a window of a presentation stopped being active.
namespace Microsoft.Office.Interop.PowerPoint
{
    public delegate void EApplication_WindowDeactivateEventHandler(Presentation Pres, DocumentWindow Wn);
}
