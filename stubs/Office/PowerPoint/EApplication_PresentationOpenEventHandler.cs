// Stand-in for Microsoft.Office.Interop.PowerPoint.EApplication_PresentationOpenEventHandler: a presentation was opened.
namespace Microsoft.Office.Interop.PowerPoint
{
    public delegate void EApplication_PresentationOpenEventHandler(Presentation Pres);
}
