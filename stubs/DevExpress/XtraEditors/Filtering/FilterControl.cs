// Stand-in for the DevExpress WinForms suite (not served by any registry): FilterControl.
namespace DevExpress.XtraEditors.Filtering
{
    /// <summary>The filter editor control. The parts import this namespace but call nothing of it.</summary>
    public class FilterControl : System.Windows.Forms.Control
    {
    }
}
