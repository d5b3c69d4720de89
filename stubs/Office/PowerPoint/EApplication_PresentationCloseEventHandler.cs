// Stand-in for Microsoft.Office.Interop.PowerPoint.EApplication_PresentationCloseEventHandler: a presentation is closing.
namespace Microsoft.Office.Interop.PowerPoint
{
    public delegate void EApplication_PresentationCloseEventHandler(Presentation Pres);
}
