// Stand-in for the DevExpress WinForms suite (not served by any registry): PopupContainerControl.
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>A panel shown in a PopupContainerEdit's drop-down; out of sight until then.</summary>
    public class PopupContainerControl : PanelControl
    {
        public PopupContainerControl() { Visible = false; }
        /// <summary>The editor whose drop-down shows this control now.</summary>
        public PopupContainerEdit OwnerEdit { get; internal set; }
    }
}
