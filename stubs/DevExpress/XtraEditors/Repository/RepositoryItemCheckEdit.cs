// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemCheckEdit.
using System;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemCheckEdit : RepositoryItem
    {
        string caption = "Check"; CheckStyles checkStyle; int radioGroupIndex = -1; bool allowGrayed;
        object valueChecked = true, valueUnchecked = false, valueGrayed;
        HorzAlignment glyphAlignment; VertAlignment glyphVAlignment;

        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
        public event QueryCheckStateByValueEventHandler QueryCheckStateByValue;
        public event QueryValueByCheckStateEventHandler QueryValueByCheckState;

        public override string EditorTypeName => "CheckEdit";
        public string Caption { get => caption; set { caption = value ?? ""; OnPropertiesChanged(); } }
        public CheckStyles CheckStyle { get => checkStyle; set { checkStyle = value; OnPropertiesChanged(); } }
        /// <summary>Check editors with the same index (>= 0) in one container act as radio buttons.</summary>
        public int RadioGroupIndex { get => radioGroupIndex; set { radioGroupIndex = value; OnPropertiesChanged(); } }
        public bool AllowGrayed { get => allowGrayed; set { allowGrayed = value; OnPropertiesChanged(); } }
        public object ValueChecked { get => valueChecked; set { valueChecked = value; OnPropertiesChanged(); } }
        public object ValueUnchecked { get => valueUnchecked; set { valueUnchecked = value; OnPropertiesChanged(); } }
        public object ValueGrayed { get => valueGrayed; set { valueGrayed = value; OnPropertiesChanged(); } }
        public HorzAlignment GlyphAlignment { get => glyphAlignment; set { glyphAlignment = value; OnPropertiesChanged(); } }
        public VertAlignment GlyphVAlignment { get => glyphVAlignment; set { glyphVAlignment = value; OnPropertiesChanged(); } }
        public bool AutoWidth { get; set; }
        public StyleIndeterminate NullStyle { get; set; }
        public int ImageIndexChecked { get; set; } = -1;
        public object Images { get; set; }

        /// <summary>The check state a value stands for.</summary>
        public CheckState GetStateByValue(object value)
        {
            var q = new QueryCheckStateByValueEventArgs(value);
            if (!EventsLocked) { QueryCheckStateByValue?.Invoke(OwnerEdit ?? (object)this, q); (Source as RepositoryItemCheckEdit)?.QueryCheckStateByValue?.Invoke(OwnerEdit ?? (object)this, q); }
            if (q.Handled) return q.CheckState;
            if (Same(value, valueChecked)) return CheckState.Checked;
            if (Same(value, valueUnchecked)) return CheckState.Unchecked;
            if (allowGrayed || value == null || value is DBNull) return Same(value, valueGrayed) || value == null || value is DBNull ? (allowGrayed ? CheckState.Indeterminate : CheckState.Unchecked) : CheckState.Unchecked;
            if (value is bool b) return b ? CheckState.Checked : CheckState.Unchecked;
            if (value is string s && bool.TryParse(s, out var sb)) return sb ? CheckState.Checked : CheckState.Unchecked;
            try { return Convert.ToDecimal(value) != 0 ? CheckState.Checked : CheckState.Unchecked; } catch { return CheckState.Unchecked; }
        }

        /// <summary>The value a check state stands for.</summary>
        public object GetValueByState(CheckState state)
        {
            var q = new QueryValueByCheckStateEventArgs(state);
            if (!EventsLocked) { QueryValueByCheckState?.Invoke(OwnerEdit ?? (object)this, q); (Source as RepositoryItemCheckEdit)?.QueryValueByCheckState?.Invoke(OwnerEdit ?? (object)this, q); }
            if (q.Handled) return q.Value;
            return state == CheckState.Checked ? valueChecked : state == CheckState.Unchecked ? valueUnchecked : valueGrayed;
        }

        static bool Same(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            return Equals(a, b) || a.ToString() == b.ToString();
        }

        public override string GetDisplayText(FormatInfo format, object editValue) => GetStateByValue(editValue).ToString();

        internal void RaiseCheckedChanged(object sender)
        {
            if (EventsLocked) return;
            CheckedChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
            (Source as RepositoryItemCheckEdit)?.CheckedChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
        }

        internal void RaiseCheckStateChanged(object sender)
        {
            if (EventsLocked) return;
            CheckStateChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
            (Source as RepositoryItemCheckEdit)?.CheckStateChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
        }
    }
}
