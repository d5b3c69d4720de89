// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewOptionsItemText, (remembered only)
namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewOptionsItemText
    {
        public int TextToControlDistance { get; set; } = 5;
    }
}
