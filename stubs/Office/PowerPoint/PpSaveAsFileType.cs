// Stand-in for Microsoft.Office.Interop.PowerPoint.PpSaveAsFileType: the formats a presentation
// saves as (the stand-in keeps the file as it is).
namespace Microsoft.Office.Interop.PowerPoint
{
    public enum PpSaveAsFileType
    {
        ppSaveAsPresentation = 1,
        ppSaveAsDefault = 11,
        ppSaveAsOpenXMLPresentation = 24
    }
}
