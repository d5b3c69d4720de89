// Stand-in for the DevExpress WinForms suite (not served by any registry): XPaint.
namespace DevExpress.Utils.Paint
{
    /// <summary>The suite's paint helper. The parts import this namespace but call nothing of it.</summary>
    public class XPaint
    {
    }
}
