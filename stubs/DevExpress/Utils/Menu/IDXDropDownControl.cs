// Stand-in for the DevExpress WinForms suite (not served by any registry): IDXDropDownControl.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils.Menu
{
    /// <summary>A drop-down (popup menu or popup container) a drop-down button shows.</summary>
    public interface IDXDropDownControl
    {
        /// <summary>Shows the drop-down at the point of the control.</summary>
        void Show(IDXMenuManager manager, Control control, Point pos);
        void Hide();
        bool Visible { get; }
    }
}
