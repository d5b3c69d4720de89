// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Columns.OptionsColumnFilter (remembered only).
namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowAutoFilter { get; set; } = true;
    }
}
