// Stand-in for the DevExpress WinForms suite (not served by any registry): PageAppearance.
using DevExpress.Utils;

namespace DevExpress.XtraTab
{
    /// <summary>Appearances of a tab page's header states and client area.</summary>
    public class PageAppearance
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject PageClient { get; } = new AppearanceObject();
    }
}
