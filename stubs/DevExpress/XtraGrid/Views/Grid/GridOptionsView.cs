// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.GridOptionsView. The indicator, column
// headers, grid lines, automatic column widths, row auto height and even/odd row appearances show in the DataGridView;
// the rest is remembered.
using System;
using DevExpress.Utils;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridOptionsView
    {
        private readonly Action changed;
        private bool showIndicator = true;
        private bool showColumnHeaders = true;
        private bool columnAutoWidth = true;
        private DefaultBoolean showVerticalLines = DefaultBoolean.Default;
        private DefaultBoolean showHorizontalLines = DefaultBoolean.Default;
        private bool rowAutoHeight;
        private bool enableAppearanceEvenRow;
        private bool enableAppearanceOddRow;

        internal GridOptionsView(Action changed)
        {
            this.changed = changed;
        }

        public bool ShowIndicator
        {
            get { return showIndicator; }
            set { showIndicator = value; changed(); }
        }

        public bool ShowColumnHeaders
        {
            get { return showColumnHeaders; }
            set { showColumnHeaders = value; changed(); }
        }

        public bool ColumnAutoWidth
        {
            get { return columnAutoWidth; }
            set { columnAutoWidth = value; changed(); }
        }

        public DefaultBoolean ShowVerticalLines
        {
            get { return showVerticalLines; }
            set { showVerticalLines = value; changed(); }
        }

        public DefaultBoolean ShowHorizontalLines
        {
            get { return showHorizontalLines; }
            set { showHorizontalLines = value; changed(); }
        }

        public bool RowAutoHeight
        {
            get { return rowAutoHeight; }
            set { rowAutoHeight = value; changed(); }
        }

        public bool EnableAppearanceEvenRow
        {
            get { return enableAppearanceEvenRow; }
            set { enableAppearanceEvenRow = value; changed(); }
        }

        public bool EnableAppearanceOddRow
        {
            get { return enableAppearanceOddRow; }
            set { enableAppearanceOddRow = value; changed(); }
        }

        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowFilterPanel { get; set; }

        // Older names of the grid line switches.
        public bool ShowVertLines
        {
            get { return ShowVerticalLines != DefaultBoolean.False; }
            set { ShowVerticalLines = value ? DefaultBoolean.True : DefaultBoolean.False; }
        }

        public bool ShowHorzLines
        {
            get { return ShowHorizontalLines != DefaultBoolean.False; }
            set { ShowHorizontalLines = value ? DefaultBoolean.True : DefaultBoolean.False; }
        }
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool ShowFooter { get; set; }
        public bool ShowDetailButtons { get; set; } = true;
        public bool ShowPreview { get; set; }
        public DefaultBoolean ShowPreviewRowLines { get; set; } = DefaultBoolean.Default;
        public bool AutoCalcPreviewLineCount { get; set; }
        public bool ShowGroupExpandCollapseButtons { get; set; } = true;
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public bool ShowGroupedColumns { get; set; }
        public bool AllowCellMerge { get; set; }
        public bool AllowHtmlDrawGroups { get; set; } = true;
        public bool ShowAutoFilterRow { get; set; }
    }
}
