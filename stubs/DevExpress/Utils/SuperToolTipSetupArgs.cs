// Stand-in for the DevExpress WinForms suite (not served by any registry): SuperToolTipSetupArgs.
namespace DevExpress.Utils
{
    public class SuperToolTipSetupArgs
    {
        public SuperToolTipSetupArgs() { }
        public ToolTipTitleItem Title { get; } = new ToolTipTitleItem();
        public ToolTipItem Contents { get; } = new ToolTipItem();
        public ToolTipTitleItem Footer { get; } = new ToolTipTitleItem();
        public bool ShowFooterSeparator { get; set; }
        public bool AllowHtmlText { get; set; }
    }
}
