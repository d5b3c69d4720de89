// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipLocation.
namespace DevExpress.Utils
{
    public enum ToolTipLocation
    {
        Default = 0, BottomLeft, BottomCenter, BottomRight, TopLeft, TopCenter, TopRight,
        LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom
    }
}
