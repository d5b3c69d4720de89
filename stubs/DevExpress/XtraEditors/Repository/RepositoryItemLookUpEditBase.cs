// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemLookUpEditBase.
using System;
using System.Collections;
using System.ComponentModel;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>Settings of lookup editors: the rows (DataSource), the field shown (DisplayMember) and the field that is the value (ValueMember).</summary>
    public class RepositoryItemLookUpEditBase : RepositoryItemPopupBase
    {
        object dataSource; string displayMember = "", valueMember = "";

        public event ProcessNewValueEventHandler ProcessNewValue;

        public override string EditorTypeName => "LookUpEditBase";
        [AttributeProvider(typeof(IListSource))]
        public object DataSource { get => dataSource; set { dataSource = value; OnPropertiesChanged(); } }
        public string DisplayMember { get => displayMember; set { displayMember = value ?? ""; OnPropertiesChanged(); } }
        public string ValueMember { get => valueMember; set { valueMember = value ?? ""; OnPropertiesChanged(); } }
        public int DropDownRows { get; set; } = 7;
        public BestFitMode BestFitMode { get; set; }
        public SearchMode SearchMode { get; set; }
        /// <summary>Kept as set: values are picked from the list, not matched against typed text.</summary>
        public bool CaseSensitiveSearch { get; set; }
        public bool ImmediatePopup { get; set; }
        public bool HotTrackItems { get; set; } = true;

        /// <summary>The rows of DataSource as a list (a DataTable gives its default view).</summary>
        internal IList Rows
        {
            get
            {
                var ds = dataSource;
                if (ds is IListSource ls) return ls.GetList();
                return ds as IList;
            }
        }

        internal static object FieldValue(object row, string field)
        {
            if (row == null) return null;
            if (string.IsNullOrEmpty(field)) return row;
            var p = TypeDescriptor.GetProperties(row).Find(field, true);
            return p != null ? p.GetValue(row) : null;
        }

        internal static bool SameValue(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            if (Equals(a, b)) return true;
            if (IsNumber(a) && IsNumber(b)) { try { return Convert.ToDecimal(a) == Convert.ToDecimal(b); } catch { return false; } }
            return string.Equals(a.ToString(), b.ToString(), StringComparison.Ordinal);
        }

        static bool IsNumber(object o) => o is int || o is long || o is short || o is decimal || o is double || o is float || o is byte || o is uint || o is ulong || o is ushort;

        /// <summary>The row whose ValueMember field equals the value, or null.</summary>
        public object GetDataSourceRowByKeyValue(object keyValue)
        {
            var rows = Rows;
            if (rows == null) return null;
            foreach (var r in rows) if (SameValue(FieldValue(r, valueMember), keyValue)) return r;
            return null;
        }

        /// <summary>The row whose DisplayMember field equals the text, or null.</summary>
        public object GetDataSourceRowByDisplayValue(object displayValue)
        {
            var rows = Rows;
            if (rows == null) return null;
            foreach (var r in rows) if (SameValue(FieldValue(r, displayMember), displayValue)) return r;
            return null;
        }

        public override string GetDisplayText(DevExpress.Utils.FormatInfo format, object editValue)
        {
            if (editValue == null || editValue is DBNull) return NullText;
            var row = GetDataSourceRowByKeyValue(editValue);
            if (row == null) return Rows == null ? base.GetDisplayText(format, editValue) : NullText;
            return Convert.ToString(FieldValue(row, displayMember));
        }

        internal bool RaiseProcessNewValue(object sender, ProcessNewValueEventArgs e)
        {
            if (EventsLocked) return false;
            ProcessNewValue?.Invoke(sender ?? OwnerEdit, e);
            (Source as RepositoryItemLookUpEditBase)?.ProcessNewValue?.Invoke(sender ?? OwnerEdit, e);
            return e.Handled;
        }
    }
}
