// Stand-in for the DevExpress WinForms suite (not served by any registry): OptionsNavPane.
namespace DevExpress.XtraNavBar
{
    public class OptionsNavPane
    {
        public int ExpandedWidth { get; set; }
    }
}
