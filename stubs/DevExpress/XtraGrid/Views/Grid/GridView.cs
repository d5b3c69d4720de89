// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.GridView, the table view of a grid
// control. Its options and appearances are put on the DataGridView; RowCellStyle, RowStyle and CustomDrawCell are raised
// for every cell drawn and their changes are drawn; RowClick is raised for clicks on rows; a cell edits with its own
// editor (the column's ColumnEdit, or the one CustomRowCellEdit picks); CalcHitInfo tells what lies under a point.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridView : ColumnView
    {
        private readonly GridOptionsView optionsView;
        private readonly GridOptionsCustomization optionsCustomization;
        private readonly GridOptionsHint optionsHint;
        private readonly GridOptionsMenu optionsMenu = new GridOptionsMenu();
        private readonly GridOptionsNavigation optionsNavigation = new GridOptionsNavigation();
        private readonly GridOptionsPrint optionsPrint = new GridOptionsPrint();
        private readonly GridOptionsDetail optionsDetail = new GridOptionsDetail();
        private readonly OptionsLayoutGrid optionsLayout = new OptionsLayoutGrid();
        private readonly GridViewAppearances appearance;
        private readonly GridViewPrintAppearances appearancePrint = new GridViewPrintAppearances();
        private readonly GridGroupSummaryItemCollection groupSummary = new GridGroupSummaryItemCollection();
        private int rowHeight = -1;

        public GridView()
        {
            optionsView = new GridOptionsView(ApplyOptions);
            optionsCustomization = new GridOptionsCustomization(ApplyOptions);
            optionsHint = new GridOptionsHint(ApplyOptions);
            appearance = new GridViewAppearances(ApplyOptions);
        }

        public GridView(GridControl grid) : this()
        {
            if (grid != null) grid.ViewCollection.Add(this);
        }

        public event RowCellStyleEventHandler RowCellStyle;
        public event RowStyleEventHandler RowStyle;
        public event RowCellCustomDrawEventHandler CustomDrawCell;
        public event RowClickEventHandler RowClick;
        public event CustomRowCellEditEventHandler CustomRowCellEdit;
        public event CustomRowCellEditEventHandler CustomRowCellEditForEditing;

        // Raised for neighbouring cells of equal value when cell merging is on (remembered: cells are not merged).
        public event CellMergeEventHandler CellMerge;

        public GridOptionsView OptionsView
        {
            get { return optionsView; }
        }

        public GridOptionsCustomization OptionsCustomization
        {
            get { return optionsCustomization; }
        }

        public GridOptionsMenu OptionsMenu
        {
            get { return optionsMenu; }
        }

        public GridOptionsNavigation OptionsNavigation
        {
            get { return optionsNavigation; }
        }

        public GridOptionsPrint OptionsPrint
        {
            get { return optionsPrint; }
        }

        public GridOptionsDetail OptionsDetail
        {
            get { return optionsDetail; }
        }

        public GridOptionsHint OptionsHint
        {
            get { return optionsHint; }
        }

        public OptionsLayoutGrid OptionsLayout
        {
            get { return optionsLayout; }
        }

        public GridViewAppearances Appearance
        {
            get { return appearance; }
        }

        // The looks in effect when drawing.
        public GridViewAppearances PaintAppearance
        {
            // Hands back the same object as Appearance, so anything set on it changes Appearance
            // too; in DevExpress, PaintAppearance is a separate, read-only set that the view
            // builds from Appearance and the skin.
            get { return appearance; }
        }

        public GridViewPrintAppearances AppearancePrint
        {
            get { return appearancePrint; }
        }

        public GridGroupSummaryItemCollection GroupSummary
        {
            get { return groupSummary; }
        }

        /// <summary>
        /// Nothing in this view reads these values. In DevExpress they control how the focus
        /// rectangle, group rows, preview text and scroll bars are drawn.
        /// </summary>
        public DrawFocusRectStyle FocusRectStyle { get; set; } = DrawFocusRectStyle.CellFocus;
        public object Images { get; set; }
        public int DetailVerticalIndent { get; set; }
        public string GroupFormat { get; set; }
        public string PreviewFieldName { get; set; }
        public int PreviewLineCount { get; set; } = -1;
        public ScrollVisibility HorzScrollVisibility { get; set; } = ScrollVisibility.Auto;
        public ScrollVisibility VertScrollVisibility { get; set; } = ScrollVisibility.Auto;

        public int RowHeight
        {
            get { return rowHeight; }
            set { rowHeight = value; ApplyOptions(); }
        }

        // Sizes every column to its contents.
        public void BestFitColumns()
        {
            if (!IsShown) return;
            GridControl.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);
            // An image combo's column takes its pictures' width too (the grid measures the text alone).
            foreach (GridColumn column in Columns)
            {
                RepositoryItemImageComboBox combo = column.ColumnEdit as RepositoryItemImageComboBox;
                Image picture = combo == null ? null : ImageCollection.GetImageListImage(combo.SmallImages, 0);
                if (picture != null) column.Width = Math.Max(column.Width, picture.Width + 6);
                // an ImageList hands out a new copy of its picture each time
                if (picture != null && combo.SmallImages is ImageList) picture.Dispose();
            }
        }

        /// <summary>The column chooser: a window listing the view's columns, ticked when shown; a tick shows or hides its column.</summary>
        public void ShowCustomization()
        {
            // Each call opens a new, modeless window listing every column with a tick.
            // DevExpress's customization form lists only the hidden columns, which are dragged
            // back onto the column header panel.
            var form = new Form { Text = "Customization", FormBorderStyle = FormBorderStyle.SizableToolWindow, ShowInTaskbar = false, Size = new Size(220, 320), StartPosition = FormStartPosition.CenterParent };
            var list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true };
            var shown = new System.Collections.Generic.List<GridColumn>();
            foreach (GridColumn column in Columns)
            {
                shown.Add(column);
                list.Items.Add(string.IsNullOrEmpty(column.Caption) ? column.FieldName : column.Caption, column.Visible);
            }
            list.ItemCheck += (s, e) => shown[e.Index].Visible = e.NewValue == CheckState.Checked;
            form.Controls.Add(list);
            form.Show(GridControl?.FindForm());
        }

        public GridHitInfo CalcHitInfo(Point point)
        {
            GridHitInfo info = new GridHitInfo { HitPoint = point, View = this };
            if (!IsShown) return info;
            DataGridView.HitTestInfo hit = GridControl.HitTest(point.X, point.Y);
            GridColumn column = hit.ColumnIndex >= 0 ? GridControl.Columns[hit.ColumnIndex] as GridColumn : null;
            // Row handles here are plain DataGridView row indexes. Only these kinds of place are
            // told apart, whereas DevExpress's GridHitTest also reports group rows, footers, the
            // group panel and more.
            switch (hit.Type)
            {
                case DataGridViewHitTestType.Cell:
                    info.Set(GridHitTest.RowCell, hit.RowIndex, column);
                    break;
                case DataGridViewHitTestType.RowHeader:
                    info.Set(GridHitTest.RowIndicator, hit.RowIndex, null);
                    break;
                case DataGridViewHitTestType.ColumnHeader:
                    info.Set(GridHitTest.Column, GridControl.InvalidRowHandle, column);
                    break;
                case DataGridViewHitTestType.TopLeftHeader:
                    info.Set(GridHitTest.ColumnPanel, GridControl.InvalidRowHandle, null);
                    break;
                case DataGridViewHitTestType.HorizontalScrollBar:
                    info.Set(GridHitTest.HScrollBar, GridControl.InvalidRowHandle, null);
                    break;
                case DataGridViewHitTestType.VerticalScrollBar:
                    info.Set(GridHitTest.VScrollBar, GridControl.InvalidRowHandle, null);
                    break;
                default:
                    info.Set(GridControl.ClientRectangle.Contains(point) ? GridHitTest.EmptyRow : GridHitTest.None, GridControl.InvalidRowHandle, null);
                    break;
            }
            return info;
        }

        public GridHitInfo CalcHitInfo(int x, int y)
        {
            return CalcHitInfo(new Point(x, y));
        }

        // Focuses a cell: its row and column.
        public void SelectCell(int rowHandle, GridColumn column)
        {
            // Here SelectCell moves the focus. DevExpress's SelectCell instead adds the cell to
            // the selection when several cells may be selected, and leaves the focus where it is.
            FocusedRowHandle = rowHandle;
            if (column != null) FocusedColumn = column;
        }

        internal override void Attach(GridControl grid)
        {
            base.Attach(grid);
            grid.CellMouseClick += OnGridCellMouseClick;
            grid.CellBeginEdit += OnGridCellBeginEdit;
        }

        internal override void Detach(GridControl grid)
        {
            base.Detach(grid);
            grid.CellMouseClick -= OnGridCellMouseClick;
            grid.CellBeginEdit -= OnGridCellBeginEdit;
        }

        internal override void ApplyOptions()
        {
            if (!IsShown) return;
            GridControl grid = GridControl;
            grid.RowHeadersVisible = optionsView.ShowIndicator;
            grid.ColumnHeadersVisible = optionsView.ShowColumnHeaders;
            grid.AutoSizeColumnsMode = optionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
            grid.AutoSizeRowsMode = optionsView.RowAutoHeight ? DataGridViewAutoSizeRowsMode.AllCells : DataGridViewAutoSizeRowsMode.None;
            bool vertical = optionsView.ShowVerticalLines != DefaultBoolean.False;
            bool horizontal = optionsView.ShowHorizontalLines != DefaultBoolean.False;
            grid.CellBorderStyle = vertical && horizontal ? DataGridViewCellBorderStyle.Single
                : vertical ? DataGridViewCellBorderStyle.SingleVertical
                : horizontal ? DataGridViewCellBorderStyle.SingleHorizontal : DataGridViewCellBorderStyle.None;
            grid.AllowUserToOrderColumns = optionsCustomization.AllowColumnMoving;
            grid.AllowUserToResizeColumns = optionsCustomization.AllowColumnResizing;
            grid.ShowCellToolTips = optionsHint.ShowCellHints;
            // Only a positive height is put on the row template, which the DataGridView copies
            // into rows created afterwards, so rows already in the grid keep their height. In
            // DevExpress, a RowHeight of -1 means automatic height.
            if (rowHeight > 0) grid.RowTemplate.Height = rowHeight;

            DataGridViewCellStyle rows = new DataGridViewCellStyle();
            GridStyle.Apply(appearance.Row, rows);
            if (appearance.Row.Options.UseBackColor) grid.BackgroundColor = appearance.Row.BackColor;
            if (appearance.Empty.Options.UseBackColor) grid.BackgroundColor = appearance.Empty.BackColor;
            AppearanceObject selectedLook = appearance.SelectedRow;
            if (selectedLook.Options.UseBackColor) rows.SelectionBackColor = selectedLook.BackColor;
            if (selectedLook.Options.UseForeColor) rows.SelectionForeColor = selectedLook.ForeColor;
            grid.DefaultCellStyle = MergeOnto(grid.DefaultCellStyle, rows);
            DataGridViewCellStyle even = new DataGridViewCellStyle();
            if (optionsView.EnableAppearanceEvenRow) GridStyle.Apply(appearance.EvenRow, even);
            grid.RowsDefaultCellStyle = even;
            DataGridViewCellStyle odd = new DataGridViewCellStyle();
            if (optionsView.EnableAppearanceOddRow) GridStyle.Apply(appearance.OddRow, odd);
            grid.AlternatingRowsDefaultCellStyle = odd;
            DataGridViewCellStyle headers = new DataGridViewCellStyle(grid.ColumnHeadersDefaultCellStyle);
            GridStyle.Apply(appearance.HeaderPanel, headers);
            grid.ColumnHeadersDefaultCellStyle = headers;
            base.ApplyOptions();
        }

        private static DataGridViewCellStyle MergeOnto(DataGridViewCellStyle basis, DataGridViewCellStyle changes)
        {
            DataGridViewCellStyle style = new DataGridViewCellStyle(basis);
            if (!changes.BackColor.IsEmpty) style.BackColor = changes.BackColor;
            if (!changes.ForeColor.IsEmpty) style.ForeColor = changes.ForeColor;
            if (!changes.SelectionBackColor.IsEmpty) style.SelectionBackColor = changes.SelectionBackColor;
            if (!changes.SelectionForeColor.IsEmpty) style.SelectionForeColor = changes.SelectionForeColor;
            if (changes.Font != null) style.Font = changes.Font;
            if (changes.Alignment != DataGridViewContentAlignment.NotSet) style.Alignment = changes.Alignment;
            return style;
        }

        internal override void OnCellStyle(int rowHandle, GridColumn column, DataGridViewCellStyle style)
        {
            if (RowStyle != null)
            {
                RowStyleEventArgs rowArgs = new RowStyleEventArgs(rowHandle, new AppearanceObject());
                RowStyle(this, rowArgs);
                GridStyle.Apply(rowArgs.Appearance, style);
            }
            if (RowCellStyle != null)
            {
                RowCellStyleEventArgs cellArgs = new RowCellStyleEventArgs(rowHandle, column, new AppearanceObject(column.AppearanceCell));
                RowCellStyle(this, cellArgs);
                GridStyle.Apply(cellArgs.Appearance, style);
            }
        }

        internal override void OnCellPainting(DataGridViewCellPaintingEventArgs e, GridColumn column)
        {
            // A picture in the cell (an Image value) is drawn in its middle.
            Image picture = GetRowCellValue(e.RowIndex, column) as Image;
            if (picture != null && CustomDrawCell == null)
            {
                e.PaintBackground(e.ClipBounds, (e.State & DataGridViewElementStates.Selected) != 0);
                Rectangle b = e.CellBounds;
                e.Graphics.DrawImage(picture, b.X + Math.Max(0, (b.Width - picture.Width) / 2), b.Y + Math.Max(0, (b.Height - picture.Height) / 2),
                                     Math.Min(picture.Width, b.Width), Math.Min(picture.Height, b.Height));
                e.Handled = true;
                return;
            }
            string text = e.FormattedValue == null ? string.Empty : e.FormattedValue.ToString();
            if (CustomDrawCell == null)
            {
                PaintImageCombo(e, column, text);
                return;
            }
            AppearanceObject look = new AppearanceObject(column.AppearanceCell);
            RowCellCustomDrawEventArgs args = new RowCellCustomDrawEventArgs(e.Graphics, e.CellBounds, look, e.RowIndex, column, GetRowCellValue(e.RowIndex, column), text);
            CustomDrawCell(this, args);
            args.Done();
            if (args.Handled)
            {
                e.Handled = true;
                return;
            }
            GridStyle.Apply(look, e.CellStyle);
            if (PaintImageCombo(e, column, args.DisplayText)) return;
            if (args.DisplayText != text)
            {
                // The handler changed the text: draw the cell with it.
                e.PaintBackground(e.ClipBounds, (e.State & DataGridViewElementStates.Selected) != 0);
                Color color = (e.State & DataGridViewElementStates.Selected) != 0 ? e.CellStyle.SelectionForeColor : e.CellStyle.ForeColor;
                TextRenderer.DrawText(e.Graphics, args.DisplayText, e.CellStyle.Font, e.CellBounds, color, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
                e.Handled = true;
            }
        }

        // An image combo's cell (its editor the column's or CustomRowCellEdit's) draws its item's picture, the
        // item's ImageIndex in SmallImages, then the item's text; centred, the picture alone. A value with no item keeps its text.
        private bool PaintImageCombo(DataGridViewCellPaintingEventArgs e, GridColumn column, string text)
        {
            RepositoryItemImageComboBox combo = CellEdit(e.RowIndex, column, false) as RepositoryItemImageComboBox;
            DevExpress.XtraEditors.Controls.ImageComboBoxItem item = combo?.Items.GetItem(GetRowCellValue(e.RowIndex, column));
            if (item == null) return false;
            bool selected = (e.State & DataGridViewElementStates.Selected) != 0;
            e.PaintBackground(e.ClipBounds, selected);
            Rectangle b = e.CellBounds;
            int x = b.X + 2;
            Image picture = ImageCollection.GetImageListImage(combo.SmallImages, item.ImageIndex);
            if (picture != null)
            {
                if (combo.GlyphAlignment == HorzAlignment.Center) x = b.X + Math.Max(0, (b.Width - picture.Width) / 2);
                e.Graphics.DrawImage(picture, x, b.Y + Math.Max(0, (b.Height - picture.Height) / 2), Math.Min(picture.Width, b.Width), Math.Min(picture.Height, b.Height));
                x += picture.Width + 3;
                if (combo.SmallImages is ImageList) picture.Dispose();
            }
            if (combo.GlyphAlignment != HorzAlignment.Center && !string.IsNullOrEmpty(text))
            {
                Color color = selected ? e.CellStyle.SelectionForeColor : e.CellStyle.ForeColor;
                TextRenderer.DrawText(e.Graphics, text, e.CellStyle.Font, new Rectangle(x, b.Y, Math.Max(0, b.Right - x), b.Height), color, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            }
            e.Handled = true;
            return true;
        }

        private void OnGridCellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex >= 0 && e.ColumnIndex >= 0) ClickCellEditor(e.RowIndex, GridControl.Columns[e.ColumnIndex] as GridColumn);
            if (e.RowIndex < 0 || RowClick == null) return;
            Rectangle cell = GridControl.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false);
            MouseEventArgs mouse = new MouseEventArgs(e.Button, e.Clicks, cell.X + e.X, cell.Y + e.Y, e.Delta);
            RowClick(this, new RowClickEventArgs(mouse, e.RowIndex));
        }

        // A click on an editable cell whose editor is a picture or a link (the column's, or the one CustomRowCellEdit
        // picks) is a click on that editor; on the current cell with another editor of its own it shows that editor.
        internal void ClickCellEditor(int rowHandle, GridColumn column)
        {
            if (column == null || !column.OptionsColumn.AllowEdit) return;
            RepositoryItem item = CellEdit(rowHandle, column, false);
            // The picture editor's Click is raised with this view as the sender. In DevExpress,
            // the sender of a repository item's events is the editor control in the cell.
            if (item is RepositoryItemPictureEdit picture) picture.RaiseClick(this, EventArgs.Empty);
            else if (item is RepositoryItemHyperLinkEdit link)
            {
                // A link cell is clicked through its editor, shown in the cell on the grid while the click runs.
                var editor = new DevExpress.XtraEditors.HyperLinkEdit { EditValue = GetRowCellValue(rowHandle, column) };
                int index = GridControl.Columns.IndexOf(column);
                if (index >= 0 && rowHandle >= 0 && rowHandle < GridControl.RowCount) editor.Bounds = GridControl.GetCellDisplayRectangle(index, rowHandle, false);
                GridControl.Controls.Add(editor);
                try { link.RaiseClick(editor, EventArgs.Empty); }
                finally { GridControl.Controls.Remove(editor); editor.Dispose(); }
            }
            else if (ShownOverCell(item) && GridControl.CurrentCell != null && GridControl.CurrentCell.RowIndex == rowHandle && GridControl.CurrentCell.ColumnIndex == column.Index)
                GridControl.BeginEdit(true);
        }

        // A cell's editor: the column's, or the one CustomRowCellEdit (and, to edit it, CustomRowCellEditForEditing) picks.
        private RepositoryItem CellEdit(int rowHandle, GridColumn column, bool editing)
        {
            CustomRowCellEditEventArgs args = new CustomRowCellEditEventArgs(rowHandle, column, column.ColumnEdit);
            CustomRowCellEdit?.Invoke(this, args);
            if (editing) CustomRowCellEditForEditing?.Invoke(this, args);
            return args.RepositoryItem;
        }

        // Plain text, check boxes, pictures and links edit in the DataGridView's own cells; other editors over the cell.
        private static bool ShownOverCell(RepositoryItem item)
        {
            return item != null && item.GetType() != typeof(RepositoryItemTextEdit) && !(item is RepositoryItemCheckEdit)
                && !(item is RepositoryItemPictureEdit) && !(item is RepositoryItemHyperLinkEdit);
        }

        // A cell about to be edited gets its own editor (unless ShowingEditor cancelled the edit).
        private void OnGridCellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            GridColumn column = e.ColumnIndex >= 0 ? GridControl.Columns[e.ColumnIndex] as GridColumn : null;
            if (column == null || e.Cancel) return;
            RepositoryItem item = CellEdit(e.RowIndex, column, true);
            if (!ShownOverCell(item)) return;
            e.Cancel = true;
            ShowCellEditor(e.RowIndex, column, item);
        }
    }
}
