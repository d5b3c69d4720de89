// Stand-in for Microsoft.Office.Tools.Ribbon.IRibbonExtension: a designer ribbon an add-in returns
// from CreateRibbonObjects.
namespace Microsoft.Office.Tools.Ribbon
{
    public interface IRibbonExtension
    {
        string RibbonType { get; set; }
    }
}
