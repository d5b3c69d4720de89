// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.OptionsLayoutGrid (remembered).
namespace DevExpress.XtraGrid.Views.Grid
{
    public class OptionsLayoutGrid
    {
        private readonly OptionsColumnLayout columns = new OptionsColumnLayout();

        public OptionsColumnLayout Columns
        {
            get { return columns; }
        }
    }
}
