// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Columns.GridColumn, a column of a grid view. It is a
// real DataGridView column: its field, caption, visibility, position, width, sort order and read-only state show in the
// view's DataGridView; its editor and display format decide the text shown in its cells.
using System;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Columns
{
    public class GridColumn : DataGridViewColumn
    {
        private readonly OptionsColumn optionsColumn;
        private readonly OptionsColumnFilter optionsFilter = new OptionsColumnFilter();
        private readonly AppearanceObject appearanceCell = new AppearanceObject();
        private readonly AppearanceObject appearanceHeader = new AppearanceObject();
        private readonly FormatInfo displayFormat = new FormatInfo();
        private string fieldName = string.Empty;
        private string caption;
        private int visibleIndex = -1;
        private ColumnSortOrder sortOrder = ColumnSortOrder.None;
        private int sortIndex = -1;
        private int groupIndex = -1;
        private RepositoryItem columnEdit;
        private ColumnSortMode sortMode = ColumnSortMode.Default;
        private GridColumnSummaryItem summaryItem;
        private DevExpress.XtraGrid.Views.Layout.LayoutViewField layoutViewField;

        public GridColumn() : base(new DataGridViewTextBoxCell())
        {
            optionsColumn = new OptionsColumn(Changed);
            appearanceCell.Changed += delegate { Changed(); };
            appearanceHeader.Changed += delegate { Changed(); };
            base.Visible = false;
            base.SortMode = DataGridViewColumnSortMode.Programmatic;
        }

        // The view holding this column.
        public ColumnView View { get; internal set; }

        // A width under the column's minimum gives the minimum, as the suite's columns do.
        public new int Width
        {
            get { return base.Width; }
            set { base.Width = Math.Max(value, MinimumWidth); }
        }

        public string FieldName
        {
            get { return fieldName; }
            set
            {
                fieldName = value ?? string.Empty;
                HeaderText = GetCaption();
                if (View != null) View.OnColumnsChanged();
            }
        }

        public string Caption
        {
            get { return caption ?? string.Empty; }
            set
            {
                caption = value;
                HeaderText = GetCaption();
            }
        }

        // The caption shown: the one set, else the field name.
        internal string GetCaption()
        {
            return string.IsNullOrEmpty(caption) ? fieldName : caption;
        }

        // A column is visible when it has a place among the visible columns.
        public new bool Visible
        {
            get { return visibleIndex >= 0; }
            set
            {
                if (value == Visible) return;
                if (View != null) View.SetVisibleIndex(this, value ? int.MaxValue : -1);
                else
                {
                    visibleIndex = value ? int.MaxValue : -1;
                    base.Visible = value;
                }
            }
        }

        public int VisibleIndex
        {
            get { return visibleIndex; }
            set
            {
                if (View != null) View.SetVisibleIndex(this, value);
                else
                {
                    visibleIndex = value < 0 ? -1 : value;
                    base.Visible = value >= 0;
                }
            }
        }

        // Set by the view when it renumbers its visible columns.
        internal void SetVisibleIndexCore(int index)
        {
            visibleIndex = index;
            base.Visible = index >= 0;
        }

        public ColumnSortOrder SortOrder
        {
            get { return sortOrder; }
            set
            {
                if (sortOrder == value) return;
                sortOrder = value;
                if (value == ColumnSortOrder.None) sortIndex = -1;
                else if (sortIndex < 0 && View != null) sortIndex = View.NextSortIndex(this);
                if (View != null) View.ApplySort();
            }
        }

        internal int SortIndex
        {
            get { return sortIndex; }
            set
            {
                sortIndex = value;
                if (value < 0) sortOrder = ColumnSortOrder.None;
                else if (sortOrder == ColumnSortOrder.None) sortOrder = ColumnSortOrder.Ascending;
                if (View != null) View.ApplySort();
            }
        }

        internal void SetSortCore(ColumnSortOrder order, int index)
        {
            sortOrder = order;
            sortIndex = index;
        }

        // Grouped columns: rows are ordered by them first (the view shows no group rows).
        public int GroupIndex
        {
            get { return groupIndex; }
            set
            {
                groupIndex = value;
                if (View != null) View.ApplySort();
            }
        }

        public ColumnGroupInterval GroupInterval { get; set; }

        // How the column's values are compared when sorting (Custom asks the view's CustomColumnSort).
        public new ColumnSortMode SortMode
        {
            get { return sortMode; }
            set
            {
                sortMode = value;
                if (View != null) View.ApplySort();
            }
        }

        // Groups the view's rows by this column, after the columns grouped already.
        public void Group()
        {
            if (groupIndex >= 0 || View == null) return;
            GroupIndex = View.Columns.Cast<GridColumn>().Count(c => c.GroupIndex >= 0);
        }

        public UnboundColumnType UnboundType { get; set; }

        // The column's field in the cards of a layout view.
        public DevExpress.XtraGrid.Views.Layout.LayoutViewField LayoutViewField
        {
            get
            {
                if (layoutViewField == null) layoutViewField = new DevExpress.XtraGrid.Views.Layout.LayoutViewField(this);
                return layoutViewField;
            }
        }

        public GridColumnSummaryItem SummaryItem
        {
            get
            {
                if (summaryItem == null) summaryItem = new GridColumnSummaryItem(this);
                return summaryItem;
            }
        }

        // The column's total as shown in the footer.
        public string SummaryText
        {
            get { return summaryItem == null ? string.Empty : summaryItem.SummaryText; }
        }

        public RepositoryItem ColumnEdit
        {
            get { return columnEdit; }
            set
            {
                columnEdit = value;
                if (View != null) View.OnColumnsChanged();
            }
        }

        public FormatInfo DisplayFormat
        {
            get { return displayFormat; }
        }

        public OptionsColumn OptionsColumn
        {
            get { return optionsColumn; }
        }

        public OptionsColumnFilter OptionsFilter
        {
            get { return optionsFilter; }
        }

        public AppearanceObject AppearanceCell
        {
            get { return appearanceCell; }
        }

        public AppearanceObject AppearanceHeader
        {
            get { return appearanceHeader; }
        }

        public string ToolTip
        {
            get { return ToolTipText; }
            set { ToolTipText = value; }
        }

        // The type of the column's values (object when it has no field in the data).
        public Type ColumnType
        {
            get { return View == null ? typeof(object) : View.FieldType(fieldName); }
        }

        // Sizes the column to its header and the cells shown.
        public void BestFit()
        {
            if (DataGridView != null) DataGridView.AutoResizeColumn(Index, DataGridViewAutoSizeColumnMode.AllCells);
        }

        // Puts the column's settings on the DataGridView column: cell kind, binding, header, read-only, sorting.
        internal void Prepare(bool bound, Type valueType, bool viewEditable, bool allowSort)
        {
            DataGridViewCell template;
            Type cellType = CellType(valueType);
            if (cellType == typeof(CheckEditCell)) template = new CheckEditCell();
            else if (cellType == typeof(DataGridViewCheckBoxCell)) template = new DataGridViewCheckBoxCell();
            else if (cellType == typeof(DataGridViewImageCell)) template = new DataGridViewImageCell { ImageLayout = DataGridViewImageCellLayout.Zoom };
            else template = new DataGridViewTextBoxCell();
            CellTemplate = template;
            DataPropertyName = bound ? fieldName : string.Empty;
            Name = string.IsNullOrEmpty(Name) ? fieldName : Name;
            HeaderText = optionsColumn.ShowCaption ? GetCaption() : string.Empty;
            ReadOnly = !viewEditable || !optionsColumn.AllowEdit || optionsColumn.ReadOnly;
            base.SortMode = allowSort && optionsColumn.AllowSort != DefaultBoolean.False ? DataGridViewColumnSortMode.Programmatic : DataGridViewColumnSortMode.NotSortable;
            Resizable = optionsColumn.AllowSize && !optionsColumn.FixedWidth ? DataGridViewTriState.True : DataGridViewTriState.False;
            DefaultCellStyle = new DataGridViewCellStyle();
            GridStyle.Apply(appearanceCell, DefaultCellStyle);
            HeaderCell.Style = new DataGridViewCellStyle();
            GridStyle.Apply(appearanceHeader, HeaderCell.Style);
        }

        // The kind of cell the column shows for values of this type.
        internal Type CellType(Type valueType)
        {
            if (columnEdit is RepositoryItemCheckEdit) return typeof(CheckEditCell);
            if (valueType == typeof(bool)) return typeof(DataGridViewCheckBoxCell);
            if (typeof(System.Drawing.Image).IsAssignableFrom(valueType) || valueType == typeof(byte[]) || columnEdit is RepositoryItemPictureEdit)
                return typeof(DataGridViewImageCell);
            return typeof(DataGridViewTextBoxCell);
        }

        private void Changed()
        {
            if (View != null) View.OnColumnsChanged();
        }

        public override object Clone()
        {
            GridColumn copy = (GridColumn)base.Clone();
            return copy;
        }

        public override string ToString()
        {
            return GetCaption();
        }
    }

    // The cell of a column whose editor is a check editor: its box shows the state the editor gives the row's value
    // (QueryCheckStateByValue), and a click or Space stores at once the value the editor gives the new state, asked of an
    // in-place CheckEdit of that editor (QueryValueByCheckState, CheckedChanged, CheckStateChanged), as the suite's grid does.
    internal sealed class CheckEditCell : DataGridViewCheckBoxCell
    {
        private RepositoryItemCheckEdit Item
        {
            get
            {
                GridColumn column = OwningColumn as GridColumn;
                return column == null || string.IsNullOrEmpty(column.DataPropertyName) ? null : column.ColumnEdit as RepositoryItemCheckEdit;
            }
        }

        protected override object GetValue(int rowIndex)
        {
            object value = base.GetValue(rowIndex);
            RepositoryItemCheckEdit item = Item;
            if (item == null || DataGridView == null || rowIndex < 0 || rowIndex == DataGridView.NewRowIndex) return value;
            CheckState state = item.GetStateByValue(value);
            return ThreeState || state == CheckState.Indeterminate ? (object)state : state == CheckState.Checked;
        }

        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, System.ComponentModel.TypeConverter formattedValueTypeConverter, System.ComponentModel.TypeConverter valueTypeConverter)
        {
            RepositoryItemCheckEdit item = Item;
            if (item == null || DataGridView == null) return base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);
            object value = base.GetValue(RowIndex);
            if (!EditingCellValueChanged) return value;
            CheckState state = formattedValue is CheckState ? (CheckState)formattedValue : true.Equals(formattedValue) ? CheckState.Checked : CheckState.Unchecked;
            using (DevExpress.XtraEditors.CheckEdit edit = (DevExpress.XtraEditors.CheckEdit)item.CreateEditor())
            {
                edit.Properties.LockEvents();
                edit.EditValue = value;
                edit.Properties.UnLockEvents();
                edit.CheckState = state;
                return edit.EditValue;
            }
        }

        // An unchanged value is not stored again.
        protected override bool SetValue(int rowIndex, object value)
        {
            if (Item != null && DataGridView != null && Equals(base.GetValue(rowIndex), value)) return false;
            return base.SetValue(rowIndex, value);
        }

        protected override void OnContentClick(DataGridViewCellEventArgs e)
        {
            base.OnContentClick(e);
            Commit();
        }

        protected override void OnKeyUp(KeyEventArgs e, int rowIndex)
        {
            base.OnKeyUp(e, rowIndex);
            Commit();
        }

        private void Commit()
        {
            if (Item != null && EditingCellValueChanged && DataGridView != null && DataGridView.IsCurrentCellInEditMode)
                DataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit);
        }
    }
}
