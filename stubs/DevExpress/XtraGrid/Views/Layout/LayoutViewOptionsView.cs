// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewOptionsView, (remembered only)
namespace DevExpress.XtraGrid.Views.Layout
{
    /// <summary>
    /// LayoutView.ApplyOptions reads only ShowHeaderPanel here, while the library lays cards out by
    /// ViewMode and the card settings.
    /// </summary>
    public class LayoutViewOptionsView
    {
        public LayoutViewMode ViewMode { get; set; }
        public bool AllowHotTrackFields { get; set; } = true;
        public bool ShowHeaderPanel { get; set; } = true;
        public DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool ShowCardExpandButton { get; set; } = true;
        public bool ShowCardCaption { get; set; } = true;
        public System.Drawing.ContentAlignment ContentAlignment { get; set; } = System.Drawing.ContentAlignment.MiddleCenter;
        public LayoutCardArrangeRule CardArrangeRule { get; set; }
        public bool ShowCardLines { get; set; } = true;
        public bool ShowFieldHints { get; set; } = true;
        public int PartialCardWrapThreshold { get; set; }
        public bool ShowCardFieldBorders { get; set; }
        public CardsAlignment CardsAlignment { get; set; }
        public bool ShowCardBorderIfCaptionHidden { get; set; } = true;
    }
}
