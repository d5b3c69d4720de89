// Stand-in for Microsoft.Office.Core.IRibbonUI: the loaded Ribbon XML ribbon; Invalidate makes the
// host ask the callbacks again.
namespace Microsoft.Office.Core
{
    public interface IRibbonUI
    {
        void Invalidate();
        void InvalidateControl(string ControlID);
    }
}
