// Stand-in for Microsoft.Office.Core.IRibbonControl: the control of Ribbon XML a callback is for.
namespace Microsoft.Office.Core
{
    public interface IRibbonControl
    {
        string Id { get; }
        string Tag { get; }
        object Context { get; }
    }
}
