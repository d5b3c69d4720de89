// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.BandedGrid.BandedGridView, a grid view whose
// column headers sit under bands (shown as a plain grid view).
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class BandedGridView : GridView
    {
    }
}
