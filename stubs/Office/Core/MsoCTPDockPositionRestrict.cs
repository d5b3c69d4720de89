// Stand-in for Microsoft.Office.Core.MsoCTPDockPositionRestrict: where the user may dock a task pane.
namespace Microsoft.Office.Core
{
    public enum MsoCTPDockPositionRestrict
    {
        msoCTPDockPositionRestrictNone = 0,
        msoCTPDockPositionRestrictNoChange = 1,
        msoCTPDockPositionRestrictNoHorizontal = 2,
        msoCTPDockPositionRestrictNoVertical = 3
    }
}
