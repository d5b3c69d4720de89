// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewAppearances, the looks of a layout view's parts; field values and the background show in its grid
using DevExpress.Utils;

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewAppearances
    {
        public AppearanceObject FieldValue { get; } = new AppearanceObject();
        public AppearanceObject FieldCaption { get; } = new AppearanceObject();
        public AppearanceObject Card { get; } = new AppearanceObject();
        public AppearanceObject CardCaption { get; } = new AppearanceObject();
        public AppearanceObject FocusedCardCaption { get; } = new AppearanceObject();
        public AppearanceObject SelectedCardCaption { get; } = new AppearanceObject();
        public AppearanceObject HideSelectionCardCaption { get; } = new AppearanceObject();
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
        public AppearanceObject ViewBackground { get; } = new AppearanceObject();
    }
}
