// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ColumnView, a view of rows and columns.
// The rows are the items of the grid control's data source (a DataTable's or DataView's rows, or any list), read and
// written through that list; a row handle is the row's position in it as sorted and filtered. The grid control (a
// DataGridView) shows the same list, so focus, selection, sorting and edits made there and here stay in step.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base
{
    public class ColumnView : BaseView
    {
        private readonly GridColumnCollection columns;
        private readonly ColumnViewOptionsBehavior optionsBehavior;
        private readonly ColumnViewOptionsSelection optionsSelection;
        private readonly ColumnViewOptionsFilter optionsFilter = new ColumnViewOptionsFilter();
        private readonly ColumnViewOptionsFind optionsFind = new ColumnViewOptionsFind();
        private readonly List<int> selected = new List<int>();
        private readonly Dictionary<object, Dictionary<GridColumn, object>> unboundValues = new Dictionary<object, Dictionary<GridColumn, object>>();
        private ViewList list;
        private PropertyDescriptorCollection itemProperties = new PropertyDescriptorCollection(null);
        private int focused = GridControl.InvalidRowHandle;
        private GridColumn focusedColumn;
        private string activeFilterString = string.Empty;
        private bool activeFilterEnabled = true;
        private int sortLock;
        private bool syncing;
        private bool findPanelVisible;
        private DevExpress.XtraEditors.BaseEdit cellEditor;
        private int cellEditorRow;
        private GridColumn cellEditorColumn;
        private bool cellEditorModified;

        public ColumnView()
        {
            columns = new GridColumnCollection(this);
            optionsBehavior = new ColumnViewOptionsBehavior(ApplyOptions);
            optionsSelection = new ColumnViewOptionsSelection(ApplyOptions);
        }

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        public event CustomColumnSortEventHandler CustomColumnSort;
        public event CancelEventHandler ShowingEditor;
        public event SelectionChangedEventHandler SelectionChanged;

        public GridColumnCollection Columns
        {
            get { return columns; }
        }

        public ColumnViewOptionsBehavior OptionsBehavior
        {
            get { return optionsBehavior; }
        }

        public ColumnViewOptionsSelection OptionsSelection
        {
            get { return optionsSelection; }
        }

        public ColumnViewOptionsFilter OptionsFilter
        {
            get { return optionsFilter; }
        }

        public ColumnViewOptionsFind OptionsFind
        {
            get { return optionsFind; }
        }

        // The list of the grid control's data source this view shows (a table's DataView for a DataTable).
        public object DataSource
        {
            get { return GridControl == null ? null : GridControl.ResolveList(); }
        }

        // ---- rows ----

        public int RowCount
        {
            get { return list == null ? 0 : list.Count; }
        }

        /// <summary>
        /// No group rows are shown in this stub, so this count is the same as RowCount, unlike the
        /// suite, where RowCount also counts group rows and DataRowCount counts only data rows.
        /// </summary>
        public int DataRowCount
        {
            get { return RowCount; }
        }

        public bool IsValidRowHandle(int rowHandle)
        {
            return rowHandle >= 0 && rowHandle < RowCount;
        }

        // The data item (a DataRowView for tables) shown in a row.
        public object GetRow(int rowHandle)
        {
            return IsValidRowHandle(rowHandle) ? list[rowHandle] : null;
        }

        public DataRow GetDataRow(int rowHandle)
        {
            DataRowView view = GetRow(rowHandle) as DataRowView;
            return view == null ? null : view.Row;
        }

        public object GetFocusedRow()
        {
            return GetRow(focused);
        }

        public DataRow GetFocusedDataRow()
        {
            return GetDataRow(focused);
        }

        public object GetRowCellValue(int rowHandle, GridColumn column)
        {
            if (column == null || !IsValidRowHandle(rowHandle)) return null;
            return GetItemValue(list[rowHandle], rowHandle, column);
        }

        public object GetRowCellValue(int rowHandle, string fieldName)
        {
            if (!IsValidRowHandle(rowHandle)) return null;
            GridColumn column = columns.ColumnByFieldName(fieldName);
            if (column != null) return GetItemValue(list[rowHandle], rowHandle, column);
            PropertyDescriptor property = itemProperties.Find(fieldName, true);
            return property == null ? null : property.GetValue(list[rowHandle]);
        }

        public object GetFocusedRowCellValue(GridColumn column)
        {
            return GetRowCellValue(focused, column);
        }

        public object GetFocusedRowCellValue(string fieldName)
        {
            return GetRowCellValue(focused, fieldName);
        }

        // Values by the row's index in the data source itself.
        public object GetListSourceRowCellValue(int listSourceRowIndex, GridColumn column)
        {
            return GetListSourceRowCellValue(listSourceRowIndex, column == null ? null : column.FieldName);
        }

        public object GetListSourceRowCellValue(int listSourceRowIndex, string fieldName)
        {
            IList source = SourceList();
            if (source == null || listSourceRowIndex < 0 || listSourceRowIndex >= source.Count || fieldName == null) return null;
            object item = source[listSourceRowIndex];
            DataRow row = item as DataRow;
            if (row != null) return row.Table.Columns.Contains(fieldName) ? row[fieldName] : null;
            PropertyDescriptor property = TypeDescriptor.GetProperties(item).Find(fieldName, true);
            return property == null ? null : property.GetValue(item);
        }

        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            if (column == null || !IsValidRowHandle(rowHandle)) return string.Empty;
            return DisplayText(rowHandle, column, GetRowCellValue(rowHandle, column));
        }

        public string GetRowCellDisplayText(int rowHandle, string fieldName)
        {
            return GetRowCellDisplayText(rowHandle, columns.ColumnByFieldName(fieldName));
        }

        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            if (column == null || !IsValidRowHandle(rowHandle)) return;
            SetItemValue(list[rowHandle], rowHandle, column, value);
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
            if (IsShown) GridControl.InvalidateRow(rowHandle);
        }

        public void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            GridColumn column = columns.ColumnByFieldName(fieldName);
            if (column != null)
            {
                SetRowCellValue(rowHandle, column, value);
                return;
            }
            PropertyDescriptor property = itemProperties.Find(fieldName, true);
            if (property == null || !IsValidRowHandle(rowHandle)) return;
            SetPropertyValue(list[rowHandle], property, value);
        }

        public void SetFocusedRowCellValue(GridColumn column, object value)
        {
            SetRowCellValue(focused, column, value);
        }

        public void SetFocusedRowCellValue(string fieldName, object value)
        {
            SetRowCellValue(focused, fieldName, value);
        }

        // Sets the focused cell's value (the focused column of the focused row).
        public void SetFocusedValue(object value)
        {
            SetRowCellValue(focused, FocusedColumn, value);
        }

        public void DeleteRow(int rowHandle)
        {
            if (!IsValidRowHandle(rowHandle)) return;
            list.RemoveAt(rowHandle);
            OnRowsChanged();
        }

        public void DeleteSelectedRows()
        {
            foreach (int rowHandle in GetSelectedRows().OrderByDescending(h => h)) if (IsValidRowHandle(rowHandle)) list.RemoveAt(rowHandle);
            OnRowsChanged();
        }

        // Starts a new row at the end of the rows and focuses it; UpdateCurrentRow ends it.
        public void AddNewRow()
        {
            // In this stub, a list that is not a binding list, or that does not allow new items,
            // gets no new row, and the new row takes the last ordinary handle (RowCount - 1). In
            // the suite, the new row is focused under the grid's new-item row handle.
            IBindingList binding = list as IBindingList;
            if (binding == null || !binding.AllowNew) return;
            binding.AddNew();
            OnRowsChanged();
            FocusedRowHandle = RowCount - 1;
        }

        // Ends the edit of the focused row (a new row is added to its table).
        public bool UpdateCurrentRow()
        {
            CloseEditor();
            IEditableObject editable = GetRow(focused) as IEditableObject;
            if (editable != null) editable.EndEdit();
            // This stub always reports success because no row validation runs here. The suite
            // raises ValidateRow and returns false when the row fails it.
            return true;
        }

        public void CloseEditor()
        {
            HideCellEditor(true);
            if (IsShown && GridControl.IsCurrentCellInEditMode) GridControl.EndEdit();
        }

        // Writes the value being edited in the focused cell to the data source, the editor staying open.
        public bool PostEditor()
        {
            if (cellEditor != null && cellEditorModified)
            {
                cellEditorModified = false;
                SetRowCellValue(cellEditorRow, cellEditorColumn, cellEditor.EditValue);
            }
            if (IsShown && GridControl.IsCurrentCellInEditMode) return GridControl.CommitEdit(System.Windows.Forms.DataGridViewDataErrorContexts.Commit);
            return true;
        }

        public void ShowEditor()
        {
            if (IsShown && GridControl.CurrentCell != null) GridControl.BeginEdit(true);
        }

        // The in-place editor: a repository item's editor shown over its cell (cells of text and check boxes edit with
        // DataGridView editing controls, then there is none).
        public DevExpress.XtraEditors.BaseEdit ActiveEditor
        {
            get { return cellEditor; }
        }

        // Shows a repository item's own editor over a cell, with the cell's value. Enter, or leaving it (its drop-down
        // closed), writes a value changed in it to the cell; Escape drops it.
        internal void ShowCellEditor(int rowHandle, GridColumn column, RepositoryItem item)
        {
            HideCellEditor(false);
            DevExpress.XtraEditors.BaseEdit editor = item.CreateEditor();
            editor.Properties.LockEvents();
            editor.EditValue = GetRowCellValue(rowHandle, column);
            editor.Properties.UnLockEvents();
            editor.Bounds = GridControl.GetCellDisplayRectangle(column.Index, rowHandle, false);
            editor.EditValueChanged += delegate
            {
                cellEditorModified = true;
                CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, editor.EditValue));
            };
            editor.KeyDown += (s, e) =>
            {
                if (e.KeyCode != Keys.Enter && e.KeyCode != Keys.Escape) return;
                e.Handled = true;
                HideCellEditor(e.KeyCode == Keys.Enter);
                if (IsShown) GridControl.Focus();
            };
            editor.Leave += delegate
            {
                DevExpress.XtraEditors.PopupBaseEdit popup = editor as DevExpress.XtraEditors.PopupBaseEdit;
                if (editor == cellEditor && (popup == null || !popup.IsPopupOpen)) HideCellEditor(true);
            };
            cellEditor = editor;
            cellEditorRow = rowHandle;
            cellEditorColumn = column;
            cellEditorModified = false;
            GridControl.Controls.Add(editor);
            editor.Focus();
        }

        private void HideCellEditor(bool post)
        {
            DevExpress.XtraEditors.BaseEdit editor = cellEditor;
            if (editor == null) return;
            if (post) PostEditor();
            cellEditor = null;
            if (editor.Parent != null) editor.Parent.Controls.Remove(editor);
            editor.Dispose();
        }

        // Shows the row's values again (also in its open editor, when nothing was typed there).
        public void RefreshRow(int rowHandle)
        {
            if (cellEditor != null && cellEditorRow == rowHandle && !cellEditorModified)
            {
                cellEditor.Properties.LockEvents();
                cellEditor.EditValue = GetRowCellValue(rowHandle, cellEditorColumn);
                cellEditor.Properties.UnLockEvents();
            }
            if (IsShown && IsValidRowHandle(rowHandle)) GridControl.InvalidateRow(rowHandle);
        }

        // Reads the data source again.
        public void RefreshData()
        {
            if (IsShown) GridControl.RefreshList();
            OnRowsChanged();
            if (IsShown) GridControl.Invalidate();
        }

        public int LocateByValue(string fieldName, object value)
        {
            return LocateByValue(0, columns.ColumnByFieldName(fieldName), value, fieldName);
        }

        public int LocateByValue(int startRowHandle, GridColumn column, object value)
        {
            return LocateByValue(startRowHandle, column, value, column == null ? null : column.FieldName);
        }

        private int LocateByValue(int startRowHandle, GridColumn column, object value, string fieldName)
        {
            for (int rowHandle = Math.Max(0, startRowHandle); rowHandle < RowCount; rowHandle++)
            {
                object cell = column != null ? GetRowCellValue(rowHandle, column) : GetRowCellValue(rowHandle, fieldName);
                if (SameValue(cell, value)) return rowHandle;
            }
            return GridControl.InvalidRowHandle;
        }

        public int LocateByDisplayText(int startRowHandle, GridColumn column, string text)
        {
            for (int rowHandle = Math.Max(0, startRowHandle); rowHandle < RowCount; rowHandle++)
            {
                if (string.Equals(GetRowCellDisplayText(rowHandle, column), text, StringComparison.CurrentCulture)) return rowHandle;
            }
            return GridControl.InvalidRowHandle;
        }

        private static bool SameValue(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            if (a.Equals(b)) return true;
            try
            {
                return a.Equals(Convert.ChangeType(b, a.GetType()));
            }
            catch (Exception)
            {
                return string.Equals(a.ToString(), b.ToString());
            }
        }

        // ---- focus ----

        public int FocusedRowHandle
        {
            get { return focused; }
            set { SetFocusedRow(value, true); }
        }

        public GridColumn FocusedColumn
        {
            get { return focusedColumn ?? columns.VisibleColumns().FirstOrDefault(); }
            set
            {
                if (focusedColumn == value) return;
                GridColumn previous = focusedColumn;
                focusedColumn = value;
                PushFocus();
                FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(previous, value));
            }
        }

        public int TopRowIndex
        {
            get { return IsShown && GridControl.Rows.Count > 0 ? GridControl.FirstDisplayedScrollingRowIndex : 0; }
            set
            {
                if (IsShown && value >= 0 && value < GridControl.Rows.Count) GridControl.FirstDisplayedScrollingRowIndex = value;
            }
        }

        public void MoveFirst()
        {
            if (RowCount > 0) FocusedRowHandle = 0;
        }

        // Moves the focus; a focus set by code also makes the focused row the only selected one.
        private void SetFocusedRow(int rowHandle, bool byCode)
        {
            if (!IsValidRowHandle(rowHandle)) rowHandle = RowCount > 0 && rowHandle >= 0 ? RowCount - 1 : GridControl.InvalidRowHandle;
            int previous = focused;
            focused = rowHandle;
            if (byCode)
            {
                selected.Clear();
                if (IsValidRowHandle(rowHandle)) selected.Add(rowHandle);
                PushFocus();
                PushSelection();
            }
            if (previous != focused) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(previous, focused));
        }

        // ---- selection ----

        public int SelectedRowsCount
        {
            get { return GetSelectedRows().Length; }
        }

        public int[] GetSelectedRows()
        {
            if (!optionsSelection.MultiSelect) return IsValidRowHandle(focused) ? new[] { focused } : new int[0];
            return selected.Where(IsValidRowHandle).OrderBy(h => h).ToArray();
        }

        public bool IsRowSelected(int rowHandle)
        {
            return GetSelectedRows().Contains(rowHandle);
        }

        public void SelectRow(int rowHandle)
        {
            if (!IsValidRowHandle(rowHandle)) return;
            if (!optionsSelection.MultiSelect)
            {
                FocusedRowHandle = rowHandle;
                return;
            }
            if (!selected.Contains(rowHandle)) selected.Add(rowHandle);
            PushSelection();
        }

        public void SelectRows(int startRowHandle, int endRowHandle)
        {
            for (int rowHandle = Math.Min(startRowHandle, endRowHandle); rowHandle <= Math.Max(startRowHandle, endRowHandle); rowHandle++) SelectRow(rowHandle);
        }

        public void UnselectRow(int rowHandle)
        {
            selected.Remove(rowHandle);
            PushSelection();
        }

        public void ClearSelection()
        {
            selected.Clear();
            PushSelection();
        }

        public void SelectAll()
        {
            if (!optionsSelection.MultiSelect) return;
            selected.Clear();
            for (int rowHandle = 0; rowHandle < RowCount; rowHandle++) selected.Add(rowHandle);
            PushSelection();
        }

        // ---- sorting, grouping and filtering ----

        public void BeginSort()
        {
            sortLock++;
        }

        public void EndSort()
        {
            if (sortLock > 0) sortLock--;
            if (sortLock == 0) ApplySort();
        }

        public void ClearSorting()
        {
            BeginSort();
            foreach (GridColumn column in columns) column.SetSortCore(ColumnSortOrder.None, -1);
            EndSort();
        }

        public int GroupCount
        {
            get { return columns.Cast<GridColumn>().Count(c => c.GroupIndex >= 0); }
        }

        public void ClearGrouping()
        {
            BeginSort();
            foreach (GridColumn column in columns) column.GroupIndex = -1;
            EndSort();
        }

        // Groups are shown as sorted rows, always expanded.
        public void ExpandAllGroups()
        {
        }

        internal int NextSortIndex(GridColumn column)
        {
            return columns.Cast<GridColumn>().Where(c => c != column && c.SortIndex >= 0).Select(c => c.SortIndex + 1).DefaultIfEmpty(0).Max();
        }

        // Orders the list by grouped columns, then sorted columns; the focus stays on the same data row.
        internal void ApplySort()
        {
            if (sortLock > 0 || list == null) return;
            List<KeyValuePair<GridColumn, ListSortDirection>> keys = new List<KeyValuePair<GridColumn, ListSortDirection>>();
            foreach (GridColumn column in columns.Cast<GridColumn>().Where(c => c.GroupIndex >= 0).OrderBy(c => c.GroupIndex))
                keys.Add(new KeyValuePair<GridColumn, ListSortDirection>(column, column.SortOrder == ColumnSortOrder.Descending ? ListSortDirection.Descending : ListSortDirection.Ascending));
            foreach (GridColumn column in columns.Cast<GridColumn>().Where(c => c.GroupIndex < 0 && c.SortOrder != ColumnSortOrder.None).OrderBy(c => c.SortIndex))
                keys.Add(new KeyValuePair<GridColumn, ListSortDirection>(column, column.SortOrder == ColumnSortOrder.Descending ? ListSortDirection.Descending : ListSortDirection.Ascending));
            object focusedItem = GetRow(focused);
            // Keys on unbound columns, and on fields the items do not have, are dropped, so those
            // columns never order the rows in this stub. The suite sorts unbound columns by their
            // values.
            keys.RemoveAll(k => itemProperties.Find(k.Key.FieldName, true) == null);
            bool custom = keys.Any(k => k.Key.SortMode == ColumnSortMode.Custom) && CustomColumnSort != null;
            if (keys.Count == 0 || (list.CanFilter && !custom)) list.SetSort(string.Join(", ", keys.Select(k => "[" + k.Key.FieldName.Replace("]", "\\]") + "]" + (k.Value == ListSortDirection.Descending ? " DESC" : " ASC"))), null);
            else list.SetSort(null, (a, b) => CompareRows(keys, a, b));
            if (IsShown) GridControl.ShowSortGlyphs();
            KeepFocusOn(focusedItem);
        }

        // Compares two rows by the sort keys (custom-sorted columns ask CustomColumnSort).
        private int CompareRows(List<KeyValuePair<GridColumn, ListSortDirection>> keys, object a, object b)
        {
            foreach (KeyValuePair<GridColumn, ListSortDirection> key in keys)
            {
                PropertyDescriptor property = itemProperties.Find(key.Key.FieldName, true);
                object value1 = property.GetValue(a);
                object value2 = property.GetValue(b);
                int result;
                CustomColumnSortEventArgs e = null;
                if (key.Key.SortMode == ColumnSortMode.Custom && CustomColumnSort != null)
                {
                    e = new CustomColumnSortEventArgs(key.Key, value1, value2, key.Value == ListSortDirection.Descending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending,
                        a, b);
                    CustomColumnSort(this, e);
                }
                result = e != null && e.Handled ? e.Result : CompareValues(value1, value2);
                if (key.Value == ListSortDirection.Descending) result = -result;
                if (result != 0) return result;
            }
            return 0;
        }

        private static int CompareValues(object a, object b)
        {
            bool noA = a == null || a is DBNull, noB = b == null || b is DBNull;
            if (noA || noB) return noA == noB ? 0 : noA ? -1 : 1;
            IComparable comparable = a as IComparable;
            if (comparable != null && a.GetType() == b.GetType()) return comparable.CompareTo(b);
            return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture);
        }

        public string ActiveFilterString
        {
            get { return activeFilterString; }
            set
            {
                activeFilterString = value ?? string.Empty;
                ApplyFilter();
            }
        }

        public bool ActiveFilterEnabled
        {
            get { return activeFilterEnabled; }
            set
            {
                activeFilterEnabled = value;
                ApplyFilter();
            }
        }

        public ViewFilter ActiveFilter
        {
            get { return new ViewFilter(this); }
        }

        // Filters the list by the active filter (written in the suite's criteria language, turned into a row filter).
        private void ApplyFilter()
        {
            // With a list that cannot filter, the filter string is still stored by the setters but
            // every row stays shown in this stub. The suite's grid filters any data source itself.
            if (list == null || !list.CanFilter) return;
            object focusedItem = GetRow(focused);
            list.SetFilter(activeFilterEnabled ? CriteriaToRowFilter(activeFilterString) : string.Empty);
            KeepFocusOn(focusedItem);
        }

        internal static string CriteriaToRowFilter(string criteria)
        {
            if (string.IsNullOrWhiteSpace(criteria)) return string.Empty;
            string text = criteria;
            text = FunctionToLike(text, "Contains", "%", "%");
            text = FunctionToLike(text, "StartsWith", "", "%");
            text = FunctionToLike(text, "EndsWith", "%", "");
            text = System.Text.RegularExpressions.Regex.Replace(text, @"IsNullOrEmpty\(\s*(\[[^\]]+\])\s*\)", "($1 IS NULL OR $1 = '')", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            text = System.Text.RegularExpressions.Regex.Replace(text, @"(\[[^\]]+\])\s+Is\s+Null", "$1 IS NULL", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            return text;
        }

        private static string FunctionToLike(string text, string function, string before, string after)
        {
            return System.Text.RegularExpressions.Regex.Replace(text, function + @"\(\s*(\[[^\]]+\])\s*,\s*'((?:[^']|'')*)'\s*\)",
                m => m.Groups[1].Value + " LIKE '" + before + m.Groups[2].Value.Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]") + after + "'",
                System.Text.RegularExpressions.RegexOptions.IgnoreCase);
        }

        // ---- find panel ----

        public bool IsFindPanelVisible
        {
            get { return findPanelVisible || optionsFind.AlwaysVisible; }
        }

        public void ShowFindPanel()
        {
            findPanelVisible = true;
            if (IsShown) GridControl.ShowFindBox(true);
        }

        public void HideFindPanel()
        {
            findPanelVisible = false;
            if (IsShown) GridControl.ShowFindBox(false);
        }

        // Shows only rows with a cell containing the text (all rows for an empty text).
        internal void FindText(string text)
        {
            if (string.IsNullOrEmpty(text))
            {
                ApplyFilter();
                return;
            }
            // As with the active filter, a list that cannot filter keeps all its rows while the
            // find box has text. The suite's find panel filters any data source.
            if (list == null || !list.CanFilter) return;
            string escaped = text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]");
            List<string> parts = new List<string>();
            foreach (GridColumn column in columns.VisibleColumns())
            {
                if (itemProperties.Find(column.FieldName, true) == null) continue;
                parts.Add("CONVERT([" + column.FieldName.Replace("]", "\\]") + "], 'System.String') LIKE '%" + escaped + "%'");
            }
            string own = activeFilterEnabled ? CriteriaToRowFilter(activeFilterString) : string.Empty;
            string find = parts.Count == 0 ? string.Empty : "(" + string.Join(" OR ", parts) + ")";
            list.SetFilter(string.IsNullOrEmpty(own) ? find : "(" + own + ") AND " + find);
        }

        // ---- columns ----

        // Makes one visible column per field of the data source.
        public void PopulateColumns()
        {
            PopulateColumns(null);
        }

        // Makes one visible column per field of the given data (a table or list), before it is shown;
        // a table's column headed by its Caption where one is set.
        public void PopulateColumns(object dataSource)
        {
            PropertyDescriptorCollection properties = dataSource == null ? itemProperties : ListBindingHelper.GetListItemProperties(dataSource);
            DataTable table = ((dataSource ?? DataSource) as DataView)?.Table ?? dataSource as DataTable;
            BeginSort();
            columns.Clear();
            int index = 0;
            foreach (PropertyDescriptor property in properties)
            {
                if (!property.IsBrowsable) continue;
                GridColumn column = new GridColumn { FieldName = property.Name, Name = "col" + property.Name };
                if (table != null && table.Columns.Contains(property.Name) && table.Columns[property.Name].Caption != property.Name)
                    column.Caption = table.Columns[property.Name].Caption;
                columns.Add(column);
                column.SetVisibleIndexCore(index++);
            }
            EndSort();
            OnColumnsChanged();
        }

        internal Type FieldType(string fieldName)
        {
            PropertyDescriptor property = itemProperties.Find(fieldName ?? string.Empty, true);
            return property == null ? typeof(object) : property.PropertyType;
        }

        internal bool IsBound(GridColumn column)
        {
            return itemProperties.Find(column.FieldName ?? string.Empty, true) != null;
        }

        // Moves a column among the visible ones (-1 hides it) and renumbers them.
        internal void SetVisibleIndex(GridColumn column, int index)
        {
            List<GridColumn> visible = columns.VisibleColumns().Where(c => c != column).ToList();
            if (index >= 0) visible.Insert(Math.Min(index, visible.Count), column);
            else column.SetVisibleIndexCore(-1);
            for (int i = 0; i < visible.Count; i++) visible[i].SetVisibleIndexCore(i);
            OnColumnsChanged();
        }

        internal void OnColumnAdded(GridColumn column)
        {
            if (column.VisibleIndex >= 0) SetVisibleIndex(column, column.VisibleIndex);
            else OnColumnsChanged();
        }

        internal void OnColumnsChanged()
        {
            if (!IsShown || IsUpdating) return;
            GridControl.ShowingColumns++;
            try { GridControl.ShowColumns(this); }
            finally { GridControl.ShowingColumns--; GridControl.ColumnsShown(); }
        }

        internal override void OnEndUpdate()
        {
            OnColumnsChanged();
            ApplyOptions();
        }

        // ---- binding to the grid control ----

        internal override void OnDataSourceChanged()
        {
            if (list != null)
            {
                list.ListChanged -= OnListChanged;
                list.Dispose();
            }
            IList source = GridControl == null ? null : GridControl.ResolveList();
            list = source == null ? null : new ViewList(source);
            itemProperties = list == null ? new PropertyDescriptorCollection(null) : list.GetItemProperties(null);
            if (list != null) list.ListChanged += OnListChanged;
            unboundValues.Clear();
            if (columns.Count == 0 && list != null && optionsBehavior.AutoPopulateColumns) PopulateColumns();
            ApplySort();
            ApplyFilter();
            OnColumnsChanged();
            int previous = focused;
            focused = GridControl.InvalidRowHandle;
            selected.Clear();
            if (RowCount > 0) SetFocusedRow(0, true);
            else if (previous != focused) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(previous, focused));
        }

        // The data source's own rows in their original order (for list source indexes).
        private IList SourceList()
        {
            return list == null ? null : list.Source;
        }

        // The list the grid control binds its DataGridView to.
        internal IBindingList BindingList
        {
            get { return list; }
        }

        private void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.PropertyDescriptorChanged || e.ListChangedType == ListChangedType.PropertyDescriptorAdded
                || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted)
            {
                itemProperties = list.GetItemProperties(null);
                OnColumnsChanged();
                return;
            }
            if (e.ListChangedType == ListChangedType.ItemChanged) return;
            OnRowsChanged();
        }

        // Keeps focus and selection on existing rows after rows came or went.
        private void OnRowsChanged()
        {
            selected.RemoveAll(h => !IsValidRowHandle(h));
            if (!IsValidRowHandle(focused) && RowCount > 0) SetFocusedRow(RowCount - 1, true);
            else if (RowCount == 0 && focused != GridControl.InvalidRowHandle) SetFocusedRow(GridControl.InvalidRowHandle, true);
        }

        private void KeepFocusOn(object item)
        {
            if (item == null || list == null) return;
            int index = list.IndexOf(item);
            if (index >= 0 && index != focused) SetFocusedRow(index, true);
            else if (index < 0) OnRowsChanged();
            else PushFocus();
        }

        internal override void Attach(GridControl grid)
        {
            base.Attach(grid);
            grid.CurrentCellChanged += OnGridCurrentCellChanged;
            grid.SelectionChanged += OnGridSelectionChanged;
            grid.CellFormatting += OnGridCellFormatting;
            grid.CellPainting += OnGridCellPainting;
            grid.CellValueChanged += OnGridCellValueChanged;
            grid.CellBeginEdit += OnGridCellBeginEdit;
            grid.CurrentCellDirtyStateChanged += OnGridCurrentCellDirtyStateChanged;
            grid.CellParsing += OnGridCellParsing;
            grid.ColumnHeaderMouseClick += OnGridColumnHeaderMouseClick;
            grid.DataBindingComplete += OnGridDataBindingComplete;
            grid.DataError += OnGridDataError;
            ApplyOptions();
        }

        internal override void Detach(GridControl grid)
        {
            base.Detach(grid);
            grid.CurrentCellChanged -= OnGridCurrentCellChanged;
            grid.SelectionChanged -= OnGridSelectionChanged;
            grid.CellFormatting -= OnGridCellFormatting;
            grid.CellPainting -= OnGridCellPainting;
            grid.CellValueChanged -= OnGridCellValueChanged;
            grid.CellBeginEdit -= OnGridCellBeginEdit;
            grid.CurrentCellDirtyStateChanged -= OnGridCurrentCellDirtyStateChanged;
            grid.CellParsing -= OnGridCellParsing;
            grid.ColumnHeaderMouseClick -= OnGridColumnHeaderMouseClick;
            grid.DataBindingComplete -= OnGridDataBindingComplete;
            grid.DataError -= OnGridDataError;
        }

        // Puts the view's options on the DataGridView.
        internal virtual void ApplyOptions()
        {
            if (!IsShown) return;
            GridControl grid = GridControl;
            grid.ReadOnly = !optionsBehavior.Editable || optionsBehavior.ReadOnly;
            grid.AllowUserToAddRows = false;
            grid.AllowUserToDeleteRows = false;
            grid.MultiSelect = optionsSelection.MultiSelect;
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            OnColumnsChanged();
        }

        // Whether the DataGridView shows exactly the view's rows right now.
        private bool GridShowsRows
        {
            get { return IsShown && list != null && GridControl.Rows.Count == list.Count && GridControl.Columns.Count > 0; }
        }

        private void PushFocus()
        {
            if (!GridShowsRows || syncing) return;
            syncing = true;
            try
            {
                if (!IsValidRowHandle(focused))
                {
                    GridControl.ClearSelection();
                    return;
                }
                GridColumn column = FocusedColumn;
                int cellIndex = column != null && column.DataGridView == GridControl && column.Displayed ? column.Index : FirstDisplayedColumn();
                if (cellIndex >= 0) GridControl.CurrentCell = GridControl.Rows[focused].Cells[cellIndex];
            }
            catch (InvalidOperationException)
            {
            }
            catch (ArgumentOutOfRangeException)
            {
                // Mono's grid, rebinding (a column added to a bound grid), still holds the old rows' selection
                // while moving to the new current cell; the focus is pushed again once the rows stand.
            }
            finally
            {
                syncing = false;
            }
        }

        private int FirstDisplayedColumn()
        {
            // the leftmost shown column (columns are shown in their visible order, not their index order)
            DataGridViewColumn first = GridControl.Columns.GetFirstColumn(DataGridViewElementStates.Visible);
            return first == null ? -1 : first.Index;
        }

        private void PushSelection()
        {
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(DevExpress.Data.CollectionChangeAction.Refresh, GridControl.InvalidRowHandle));
            if (!GridShowsRows || syncing) return;
            syncing = true;
            try
            {
                int[] rows = GetSelectedRows();
                foreach (DataGridViewRow row in GridControl.Rows) row.Selected = rows.Contains(row.Index);
            }
            finally
            {
                syncing = false;
            }
        }

        private void OnGridDataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
        {
            GridControl.ShowSortGlyphs();
            PushFocus();
            PushSelection();
        }

        private void OnGridCurrentCellChanged(object sender, EventArgs e)
        {
            if (syncing || !GridShowsRows || GridControl.CurrentCell == null) return;
            GridColumn column = GridControl.Columns[GridControl.CurrentCell.ColumnIndex] as GridColumn;
            if (column != null && column != focusedColumn)
            {
                GridColumn previous = focusedColumn;
                focusedColumn = column;
                FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(previous, column));
            }
            int rowHandle = GridControl.CurrentCell.RowIndex;
            if (rowHandle != focused) SetFocusedRow(rowHandle, false);
        }

        private void OnGridSelectionChanged(object sender, EventArgs e)
        {
            if (syncing || !GridShowsRows) return;
            selected.Clear();
            foreach (DataGridViewRow row in GridControl.SelectedRows) selected.Add(row.Index);
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(DevExpress.Data.CollectionChangeAction.Refresh, GridControl.InvalidRowHandle));
        }

        private void OnGridColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left || e.ColumnIndex < 0) return;
            GridColumn column = GridControl.Columns[e.ColumnIndex] as GridColumn;
            if (column == null || ((DataGridViewColumn)column).SortMode == DataGridViewColumnSortMode.NotSortable) return;
            ColumnSortOrder next = column.SortOrder == ColumnSortOrder.Ascending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending;
            BeginSort();
            if ((Control.ModifierKeys & Keys.Shift) == 0)
            {
                foreach (GridColumn other in columns) if (other != column && other.GroupIndex < 0) other.SetSortCore(ColumnSortOrder.None, -1);
            }
            column.SortOrder = next;
            EndSort();
        }

        private void OnGridCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || !IsValidRowHandle(e.RowIndex)) return;
            GridColumn column = GridControl.Columns[e.ColumnIndex] as GridColumn;
            if (column == null) return;
            if (!IsBound(column)) e.Value = GetRowCellValue(e.RowIndex, column);
            if (GridControl.Columns[e.ColumnIndex].CellTemplate is DataGridViewImageCell)
            {
                // A picture cell shows an image or the picture its bytes hold; any other value (none, text) as no picture.
                e.Value = RepositoryItemPictureEdit.ToImage(e.Value);
                e.FormattingApplied = true;
                return;
            }
            if (!(GridControl.Columns[e.ColumnIndex].CellTemplate is DataGridViewTextBoxCell)) return;
            e.Value = DisplayText(e.RowIndex, column, e.Value);
            e.FormattingApplied = true;
            OnCellStyle(e.RowIndex, column, e.CellStyle);
        }

        // Lets the view's style events change a cell's look.
        internal virtual void OnCellStyle(int rowHandle, GridColumn column, DataGridViewCellStyle style)
        {
        }

        private void OnGridCellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || !IsValidRowHandle(e.RowIndex)) return;
            GridColumn column = GridControl.Columns[e.ColumnIndex] as GridColumn;
            if (column != null) OnCellPainting(e, column);
        }

        internal virtual void OnCellPainting(DataGridViewCellPaintingEventArgs e, GridColumn column)
        {
        }

        private void OnGridCellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            CancelEventArgs cancel = new CancelEventArgs();
            ShowingEditor?.Invoke(this, cancel);
            e.Cancel = cancel.Cancel;
        }

        private void OnGridCurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            DataGridViewCell cell = GridControl.CurrentCell;
            if (cell == null || !GridControl.IsCurrentCellDirty) return;
            GridColumn column = GridControl.Columns[cell.ColumnIndex] as GridColumn;
            if (column == null) return;
            CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(cell.RowIndex, column, cell.EditedFormattedValue));
            // Check boxes take their new value at once, as the suite's check editors do.
            if (cell is DataGridViewCheckBoxCell) GridControl.CommitEdit(DataGridViewDataErrorContexts.Commit);
        }

        private void OnGridCellParsing(object sender, DataGridViewCellParsingEventArgs e)
        {
            GridColumn column = GridControl.Columns[e.ColumnIndex] as GridColumn;
            if (column == null || IsBound(column) || !IsValidRowHandle(e.RowIndex)) return;
            SetItemValue(list[e.RowIndex], e.RowIndex, column, e.Value);
            e.ParsingApplied = true;
        }

        private void OnGridCellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || !IsValidRowHandle(e.RowIndex)) return;
            GridColumn column = GridControl.Columns[e.ColumnIndex] as GridColumn;
            if (column == null) return;
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(e.RowIndex, column, GetRowCellValue(e.RowIndex, column)));
        }

        private void OnGridDataError(object sender, DataGridViewDataErrorEventArgs e)
        {
            // A value the data refuses stays unchanged, as the suite's grid keeps the old value.
            e.ThrowException = false;
        }

        // ---- values ----

        private object GetItemValue(object item, int rowHandle, GridColumn column)
        {
            PropertyDescriptor property = itemProperties.Find(column.FieldName ?? string.Empty, true);
            if (property != null) return property.GetValue(item);
            Dictionary<GridColumn, object> values;
            object value = null;
            if (unboundValues.TryGetValue(item, out values)) values.TryGetValue(column, out value);
            if (CustomUnboundColumnData != null)
            {
                CustomColumnDataEventArgs e = new CustomColumnDataEventArgs(column, ListSourceIndex(item), item, value, true);
                CustomUnboundColumnData(this, e);
                value = e.Value;
            }
            return value;
        }

        private void SetItemValue(object item, int rowHandle, GridColumn column, object value)
        {
            PropertyDescriptor property = itemProperties.Find(column.FieldName ?? string.Empty, true);
            if (property != null)
            {
                SetPropertyValue(item, property, value);
                return;
            }
            Dictionary<GridColumn, object> values;
            if (!unboundValues.TryGetValue(item, out values)) unboundValues[item] = values = new Dictionary<GridColumn, object>();
            values[column] = value;
            CustomUnboundColumnData?.Invoke(this, new CustomColumnDataEventArgs(column, ListSourceIndex(item), item, value, false));
        }

        private static void SetPropertyValue(object item, PropertyDescriptor property, object value)
        {
            DataRowView rowView = item as DataRowView;
            if (rowView != null)
            {
                rowView.Row[property.Name] = value ?? DBNull.Value;
                return;
            }
            if (value != null && !property.PropertyType.IsInstanceOfType(value))
            {
                Type target = Nullable.GetUnderlyingType(property.PropertyType) ?? property.PropertyType;
                value = value is DBNull ? null : Convert.ChangeType(value, target);
            }
            property.SetValue(item, value);
        }

        private int ListSourceIndex(object item)
        {
            return list == null ? -1 : list.SourceIndexOf(item);
        }

        // The text a cell shows: the column editor's or display format's text, as CustomColumnDisplayText leaves it.
        internal string DisplayText(int rowHandle, GridColumn column, object value)
        {
            string text;
            if (column.ColumnEdit != null) text = column.ColumnEdit.GetDisplayText(column.DisplayFormat.FormatType != FormatTypeNone ? column.DisplayFormat : column.ColumnEdit.DisplayFormat, value);
            else text = column.DisplayFormat.GetDisplayText(value);
            if (CustomColumnDisplayText != null)
            {
                object item = GetRow(rowHandle);
                CustomColumnDisplayTextEventArgs e = new CustomColumnDisplayTextEventArgs(item == null ? -1 : ListSourceIndex(item), column, value, text);
                CustomColumnDisplayText(this, e);
                text = e.DisplayText;
            }
            return text ?? string.Empty;
        }

        private const DevExpress.Utils.FormatType FormatTypeNone = DevExpress.Utils.FormatType.None;
    }
}
