// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.Columns.TreeListOptionsColumn (remembered;
// editing in the tree follows the tree list's Editable option and the column's AllowEdit and ReadOnly).
namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListOptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool AllowSort { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool AllowMoveToCustomizationForm { get; set; } = true;
        public bool FixedWidth { get; set; }
    }
}
