// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.GridOptionsPrint (remembered).
namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridOptionsPrint
    {
        public bool UsePrintStyles { get; set; }
        public bool PrintHeader { get; set; } = true;
        public bool PrintFooter { get; set; } = true;
        public bool PrintDetails { get; set; }
        public bool AutoWidth { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public bool PrintVertLines { get; set; } = true;
        public bool PrintGroupFooter { get; set; } = true;
    }
}
