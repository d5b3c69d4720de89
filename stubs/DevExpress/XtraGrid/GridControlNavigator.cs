// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.GridControlNavigator, the record navigator a grid
// can show below its rows (the files keep it hidden; its settings are remembered).
using System.Windows.Forms;

namespace DevExpress.XtraGrid
{
    public class GridControlNavigator : Control
    {
        internal GridControlNavigator()
        {
            Visible = false;
        }
    }
}
