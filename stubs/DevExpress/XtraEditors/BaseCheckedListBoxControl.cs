// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseCheckedListBoxControl.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using DevExpress.XtraEditors.Controls;
using ItemCheckEventHandler = DevExpress.XtraEditors.Controls.ItemCheckEventHandler;
using ItemCheckEventArgs = DevExpress.XtraEditors.Controls.ItemCheckEventArgs;

namespace DevExpress.XtraEditors
{
    /// <summary>A list box with a check box per item (drawn on a real ListBox). Clicking the box (or the item with CheckOnClick)
    /// or pressing Space toggles it: ItemChecking (cancellable) then ItemCheck are raised.</summary>
    public class BaseCheckedListBoxControl : BaseListBoxControl
    {
        /// <summary>
        /// Items that are not CheckedListBoxItem objects, such as bound rows, keep their states
        /// here by index, and the states are cleared when the data source changes; the suite can
        /// also take them from a CheckMember field.
        /// </summary>
        readonly Dictionary<int, CheckState> boundStates = new Dictionary<int, CheckState>();
        readonly CheckedListBoxItemCollection items;

        public event ItemCheckEventHandler ItemCheck;
        public event ItemCheckingEventHandler ItemChecking;

        public BaseCheckedListBoxControl() { items = new CheckedListBoxItemCollection(base.Items); }

        public new CheckedListBoxItemCollection Items => items;
        public bool CheckOnClick { get; set; }
        public bool AllowGrayed { get; set; }

        protected override void OnDataSourceChanged(EventArgs e) { boundStates.Clear(); base.OnDataSourceChanged(e); }

        public CheckState GetItemCheckState(int index)
        {
            if (index < 0 || index >= base.Items.Count) return CheckState.Unchecked;
            if (base.Items[index] is CheckedListBoxItem c) return c.CheckState;
            return boundStates.TryGetValue(index, out var s) ? s : CheckState.Unchecked;
        }

        public bool GetItemChecked(int index) => GetItemCheckState(index) == CheckState.Checked;
        public bool GetItemEnabled(int index) => !(index >= 0 && index < base.Items.Count && base.Items[index] is CheckedListBoxItem c) || c.Enabled;

        public void SetItemCheckState(int index, CheckState state)
        {
            if (index < 0 || index >= base.Items.Count) return;
            var old = GetItemCheckState(index);
            if (old == state) return;
            if (ItemChecking != null)
            {
                var e = new ItemCheckingEventArgs(index, state, old);
                ItemChecking(this, e);
                if (e.Cancel) return;
                state = e.NewValue;
            }
            if (base.Items[index] is CheckedListBoxItem c) c.CheckState = state; else boundStates[index] = state;
            Invalidate(GetItemRectangle(index));
            ItemCheck?.Invoke(this, new ItemCheckEventArgs(index, state));
        }

        public void SetItemChecked(int index, bool value) => SetItemCheckState(index, value ? CheckState.Checked : CheckState.Unchecked);
        public void CheckAll() { for (int i = 0; i < base.Items.Count; i++) if (GetItemEnabled(i)) SetItemChecked(i, true); }
        public void UnCheckAll() { for (int i = 0; i < base.Items.Count; i++) if (GetItemEnabled(i)) SetItemChecked(i, false); }

        /// <summary>The values of the checked items.</summary>
        public CheckedItemCollection CheckedItems
        {
            get { var l = new CheckedItemCollection(); for (int i = 0; i < base.Items.Count; i++) if (GetItemChecked(i)) l.Add(GetItemValue(i)); return l; }
        }

        /// <summary>The checked items' values.</summary>
        public class CheckedItemCollection : ReadOnlyCollectionBase
        {
            internal void Add(object value) => InnerList.Add(value);
            public object this[int index] => InnerList[index];
            public bool Contains(object value) => InnerList.Contains(value);
            public int IndexOf(object value) => InnerList.IndexOf(value);
        }

        int GlyphSize => Math.Min(ItemHeight - 2, 14);

        protected override void DrawItemCore(DrawItemEventArgs e)
        {
            e.DrawBackground();
            var r = e.Bounds;
            int g = GlyphSize;
            var st = GetItemCheckState(e.Index);
            var glyph = new Rectangle(r.X + 2, r.Y + (r.Height - g) / 2, g, g);
            // An indeterminate item is drawn here as a greyed check, so it looks the same as a
            // disabled checked item; the suite's skins draw a distinct indeterminate glyph.
            ControlPaint.DrawCheckBox(e.Graphics, glyph,
                (st == CheckState.Checked ? ButtonState.Checked : st == CheckState.Indeterminate ? ButtonState.Checked | ButtonState.Inactive : ButtonState.Normal)
                | (GetItemEnabled(e.Index) ? 0 : ButtonState.Inactive) | ButtonState.Flat);
            DrawItemText(e, new Rectangle(glyph.Right + 4, r.Y, r.Right - glyph.Right - 4, r.Height));
            if (ShowFocusRect) e.DrawFocusRectangle();
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left) return;
            int i = IndexFromPoint(e.Location);
            if (i < 0 || i >= base.Items.Count || !GetItemEnabled(i)) return;
            var r = GetItemRectangle(i);
            if (CheckOnClick || e.X < r.X + GlyphSize + 4) Toggle(i);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.KeyCode == Keys.Space && SelectedIndex >= 0 && GetItemEnabled(SelectedIndex)) { Toggle(SelectedIndex); e.Handled = true; }
        }

        void Toggle(int i)
        {
            var st = GetItemCheckState(i);
            SetItemCheckState(i, st == CheckState.Checked ? (AllowGrayed ? CheckState.Indeterminate : CheckState.Unchecked)
                : st == CheckState.Indeterminate ? CheckState.Unchecked : CheckState.Checked);
        }
    }
}
