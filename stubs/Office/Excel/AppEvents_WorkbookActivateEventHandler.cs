// Stand-in for Microsoft.Office.Interop.Excel.AppEvents_WorkbookActivateEventHandler: a workbook became the active one.
namespace Microsoft.Office.Interop.Excel
{
    public delegate void AppEvents_WorkbookActivateEventHandler(Workbook Wb);
}
