// Stand-in for Microsoft.Office.Core.IRibbonExtensibility: an add-in's ribbon given as Ribbon XML,
// whose callbacks the host calls by name.
namespace Microsoft.Office.Core
{
    public interface IRibbonExtensibility
    {
        string GetCustomUI(string RibbonID);
    }
}
