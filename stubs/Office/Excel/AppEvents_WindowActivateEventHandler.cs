// Stand-in for Microsoft.Office.Interop.Excel.AppEvents_WindowActivateEventHandler: a window of a workbook became active.
namespace Microsoft.Office.Interop.Excel
{
    public delegate void AppEvents_WindowActivateEventHandler(Workbook Wb, Window Wn);
}
