// Stand-in for Microsoft.Office.Interop.PowerPoint.EApplication_WindowActivateEventHandler: a window of a presentation became active.
namespace Microsoft.Office.Interop.PowerPoint
{
    public delegate void EApplication_WindowActivateEventHandler(Presentation Pres, DocumentWindow Wn);
}
