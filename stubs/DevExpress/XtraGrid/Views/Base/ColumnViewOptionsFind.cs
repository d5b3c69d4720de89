// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFind; AlwaysVisible
// keeps the find box shown, the rest is remembered.
namespace DevExpress.XtraGrid.Views.Base
{
    public class ColumnViewOptionsFind
    {
        public bool AlwaysVisible { get; set; }
        public bool AllowFindPanel { get; set; } = true;
        public bool AllowIncrementalSearch { get; set; }
        public bool ShowCloseButton { get; set; } = true;
        public string FindNullPrompt { get; set; }
    }
}
