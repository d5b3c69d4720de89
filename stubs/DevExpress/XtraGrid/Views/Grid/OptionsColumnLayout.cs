// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.OptionsColumnLayout (remembered).
namespace DevExpress.XtraGrid.Views.Grid
{
    public class OptionsColumnLayout
    {
        public bool AddNewColumns { get; set; } = true;
    }
}
