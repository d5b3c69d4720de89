// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView, a banded view
// with free column placement (shown as a plain grid view).
namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class AdvBandedGridView : BandedGridView
    {
    }
}
