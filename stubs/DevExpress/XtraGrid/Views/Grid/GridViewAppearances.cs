// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.GridViewAppearances, the looks of a grid
// view's parts; rows, even/odd rows, selected rows, headers and the empty area show in the DataGridView.
using System;
using DevExpress.Utils;

namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridViewAppearances
    {
        public GridViewAppearances()
        {
        }

        internal GridViewAppearances(Action changed)
        {
            foreach (AppearanceObject appearance in new[] { Row, EvenRow, OddRow, SelectedRow, HeaderPanel, Empty })
                appearance.Changed += delegate { changed(); };
        }

        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject FooterPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupRow { get; } = new AppearanceObject();
        public AppearanceObject GroupFooter { get; } = new AppearanceObject();
        public AppearanceObject Preview { get; } = new AppearanceObject();
        public AppearanceObject Empty { get; } = new AppearanceObject();
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
    }
}
