// Stand-in for the DevExpress WinForms suite (not served by any registry): XPaint.
namespace DevExpress.Utils.Paint
{
    /// <summary>The suite's paint helper; the stand-in paints through System.Drawing directly.</summary>
    public class XPaint
    {
        public static XPaint Graphics { get; } = new XPaint();
    }
}
