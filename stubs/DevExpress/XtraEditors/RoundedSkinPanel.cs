// Stand-in for the DevExpress WinForms suite (not served by any registry): RoundedSkinPanel.
namespace DevExpress.XtraEditors
{
    /// <summary>A panel with rounded corners in the suite (a plain panel here).</summary>
    public class RoundedSkinPanel : PanelControl
    {
        public new RoundedPanelBorderStyle BorderStyle { get; set; }
    }
}
