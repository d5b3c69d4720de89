// Stand-in for Microsoft.Office.Tools.Excel.ApplicationFactory: the factory of an Excel add-in.
namespace Microsoft.Office.Tools.Excel
{
    public interface ApplicationFactory : Microsoft.Office.Tools.Factory { }
}
