// Stand-in for Microsoft.Office.Interop.Excel.AppEvents_WindowDeactivateEventHandler: a window of a workbook stopped being active.
namespace Microsoft.Office.Interop.Excel
{
    public delegate void AppEvents_WindowDeactivateEventHandler(Workbook Wb, Window Wn);
}
