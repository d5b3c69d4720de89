// Stand-in for the DevExpress WinForms suite (not served by any registry): FilterControl.
using System.Windows.Forms;

namespace DevExpress.XtraEditors.Filtering
{
    /// <summary>Filter editor control of the suite (a plain container here: no caller builds filters with it).</summary>
    public class FilterControl : Control
    {
    }
}
