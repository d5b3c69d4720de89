// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutView, a view showing records as
// cards. The grid control shows its records as rows (one column per field); reading, writing, focusing and selecting
// records work as in any column view. CustomDrawCardFieldValue is raised for every field value drawn.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Layout.ViewInfo;

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutView : ColumnView
    {
        private readonly LayoutViewOptionsView optionsView = new LayoutViewOptionsView();
        private readonly LayoutViewOptionsMultiRecordMode optionsMultiRecordMode = new LayoutViewOptionsMultiRecordMode();
        private readonly LayoutViewOptionsHeaderPanel optionsHeaderPanel = new LayoutViewOptionsHeaderPanel();
        private readonly LayoutViewOptionsCustomization optionsCustomization = new LayoutViewOptionsCustomization();
        private readonly LayoutViewOptionsItemText optionsItemText = new LayoutViewOptionsItemText();
        private readonly LayoutViewAppearances appearance = new LayoutViewAppearances();

        public LayoutView()
        {
        }

        public LayoutView(GridControl grid) : this()
        {
            if (grid != null) grid.ViewCollection.Add(this);
        }

        public event RowCellCustomDrawEventHandler CustomDrawCardFieldValue;

        public LayoutViewOptionsView OptionsView
        {
            get { return optionsView; }
        }

        public LayoutViewOptionsMultiRecordMode OptionsMultiRecordMode
        {
            get { return optionsMultiRecordMode; }
        }

        public LayoutViewOptionsHeaderPanel OptionsHeaderPanel
        {
            get { return optionsHeaderPanel; }
        }

        public LayoutViewOptionsCustomization OptionsCustomization
        {
            get { return optionsCustomization; }
        }

        public LayoutViewOptionsItemText OptionsItemText
        {
            get { return optionsItemText; }
        }

        public LayoutViewAppearances Appearance
        {
            get { return appearance; }
        }

        public Size CardMinSize { get; set; }

        // The layout every card follows.
        public LayoutViewCard TemplateCard
        {
            get
            {
                if (templateCard == null) templateCard = new LayoutViewCard();
                return templateCard;
            }
            set { templateCard = value; }
        }

        private LayoutViewCard templateCard;
        public int CardHorzInterval { get; set; } = 2;
        public int CardVertInterval { get; set; } = 2;
        public string CardCaptionFormat { get; set; }
        public bool SynchronizeClones { get; set; } = true;
        public ShowButtonModeEnum ShowButtonMode { get; set; }

        /// <summary>
        /// Only a cell or row-header hit counts here: it yields a card with the row index and
        /// column. Other points give an invalid info. The library's LayoutView also reports field
        /// captions, card captions, buttons and other card parts.
        /// </summary>
        public LayoutViewHitInfo CalcHitInfo(Point point)
        {
            LayoutViewHitInfo info = new LayoutViewHitInfo();
            if (!IsShown) return info;
            DataGridView.HitTestInfo hit = GridControl.HitTest(point.X, point.Y);
            GridColumn column = hit.ColumnIndex >= 0 ? GridControl.Columns[hit.ColumnIndex] as GridColumn : null;
            if (hit.Type == DataGridViewHitTestType.Cell || hit.Type == DataGridViewHitTestType.RowHeader) info.Set(hit.RowIndex, column, true);
            return info;
        }

        public LayoutViewHitInfo CalcHitInfo(int x, int y)
        {
            return CalcHitInfo(new Point(x, y));
        }

        public LayoutViewInfo GetViewInfo()
        {
            return new LayoutViewInfo(this, IsShown ? GridControl : null);
        }

        /// <summary>
        /// Of the view's settings, only header visibility, the background colour and the
        /// field-value look reach the grid. The library uses ViewMode, card size and intervals to
        /// lay out its cards.
        /// </summary>
        internal override void ApplyOptions()
        {
            if (!IsShown) return;
            GridControl.RowHeadersVisible = false;
            GridControl.ColumnHeadersVisible = optionsView.ShowHeaderPanel;
            GridControl.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            if (appearance.ViewBackground.Options.UseBackColor) GridControl.BackgroundColor = appearance.ViewBackground.BackColor;
            DataGridViewCellStyle values = new DataGridViewCellStyle(GridControl.DefaultCellStyle);
            GridStyle.Apply(appearance.FieldValue, values);
            GridControl.DefaultCellStyle = values;
            base.ApplyOptions();
        }

        internal override void OnCellPainting(DataGridViewCellPaintingEventArgs e, GridColumn column)
        {
            if (CustomDrawCardFieldValue == null) return;
            AppearanceObject look = new AppearanceObject(column.AppearanceCell);
            string text = e.FormattedValue == null ? string.Empty : e.FormattedValue.ToString();
            RowCellCustomDrawEventArgs args = new RowCellCustomDrawEventArgs(e.Graphics, e.CellBounds, look, e.RowIndex, column, GetRowCellValue(e.RowIndex, column), text);
            CustomDrawCardFieldValue(this, args);
            args.Done();
            if (args.Handled) e.Handled = true;
            else GridStyle.Apply(look, e.CellStyle);
        }
    }
}
