// Stand-in for Microsoft.Office.Interop.Excel.Window: the window a workbook is shown in.
namespace Microsoft.Office.Interop.Excel
{
    public class Window
    {
        internal Window(Workbook doc) { Parent = doc; }

        public Workbook Parent { get; }
        public string Caption { get; set; }
    }
}
