// Stand-in for the DevExpress WinForms suite (not served by any registry): RadioGroup.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A group of real RadioButtons, one per Properties.Items entry. EditValue is the chosen item's Value;
    /// SelectedIndex its index (kept, so items of one value stay apart).</summary>
    public class RadioGroup : BaseEdit
    {
        readonly Panel panel = new Panel();
        readonly List<RadioButton> buttons = new List<RadioButton>();
        int lastIndex = -1, selectedIndex = -2; // selectedIndex: the item chosen (items may share a value, e.g. Nothing); -1 cleared, -2 none set

        public RadioGroup()
        {
            SetInnerControl(panel);
            panel.Resize += (s, e) => LayoutButtons();
            panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemRadioGroup();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemRadioGroup Properties => (RepositoryItemRadioGroup)base.Properties;
        public override string EditorTypeName => "RadioGroup";

        public event EventHandler SelectedIndexChanged { add => Properties.SelectedIndexChanged += value; remove => Properties.SelectedIndexChanged -= value; }

        /// <summary>The bounds of an item's radio button within the editor.</summary>
        public Rectangle GetItemRectangle(int index)
        {
            if (index < 0 || index >= buttons.Count) return Rectangle.Empty;
            var r = buttons[index].Bounds;
            r.Offset(panel.Left, panel.Top);
            return r;
        }

        public int SelectedIndex
        {
            get => selectedIndex == -1 && EditValue == null ? -1 : selectedIndex >= 0 && selectedIndex < Properties.Items.Count && RadioGroupItemCollection.ValuesEqual(Properties.Items[selectedIndex].Value, EditValue) ? selectedIndex : Properties.Items.GetItemIndexByValue(EditValue);
            set
            {
                lastIndex = SelectedIndex;
                selectedIndex = Math.Max(-1, Math.Min(value, Properties.Items.Count - 1)); // -1 clears; past the last: the last
                EditValue = selectedIndex >= 0 ? Properties.Items[selectedIndex].Value : null;
                RaiseSelectedIndexChanged();
            }
        }

        protected internal override void OnPropertiesChanged()
        {
            BuildButtons();
            panel.BorderStyle = Properties.BorderStyle == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.Fixed3D;
            base.OnPropertiesChanged();
        }

        void BuildButtons()
        {
            var items = Properties.Items;
            bool same = buttons.Count == items.Count;
            for (int i = 0; same && i < items.Count; i++) same = buttons[i].Text == items[i].Description;
            if (!same)
            {
                panel.SuspendLayout();
                foreach (var b in buttons) { panel.Controls.Remove(b); b.Dispose(); }
                buttons.Clear();
                for (int i = 0; i < items.Count; i++)
                {
                    var rb = new RadioButton { AutoCheck = false, Text = items[i].Description, Tag = i, AutoEllipsis = true, TabStop = i == 0 };
                    rb.Click += (s, e) => { if (!Properties.ReadOnly) SelectedIndex = (int)((RadioButton)s).Tag; };
                    rb.PreviewKeyDown += (s, e) => e.IsInputKey |= e.KeyCode >= Keys.Left && e.KeyCode <= Keys.Down; // the arrows choose (not move the focus)
                    rb.KeyDown += OnButtonKeyDown;
                    rb.GotFocus += (s, e) => OnGotFocus(e);
                    buttons.Add(rb);
                    panel.Controls.Add(rb);
                }
                panel.ResumeLayout();
            }
            for (int i = 0; i < items.Count; i++)
            {
                buttons[i].Enabled = items[i].Enabled;
                buttons[i].Visible = items[i].Visible;
            }
            LayoutButtons();
        }

        void OnButtonKeyDown(object sender, KeyEventArgs e)
        {
            int i = SelectedIndex, n = Properties.Items.Count;
            if (n == 0 || Properties.ReadOnly) return;
            if (e.KeyCode == Keys.Down || e.KeyCode == Keys.Right) { SelectedIndex = Math.Min(n - 1, i + 1); buttons[SelectedIndex].Focus(); e.Handled = true; }
            else if (e.KeyCode == Keys.Up || e.KeyCode == Keys.Left) { SelectedIndex = Math.Max(0, i - 1); buttons[SelectedIndex].Focus(); e.Handled = true; }
        }

        void LayoutButtons()
        {
            int n = buttons.Count;
            if (n == 0) return;
            var area = panel.ClientRectangle;
            int rowHeight = Math.Max(Font.Height + 6, 18);
            int cols = Properties.Columns;
            if (cols <= 0) cols = area.Height >= n * rowHeight && area.Width < n * 80 ? 1 : (area.Height < 2 * rowHeight ? n : 1);
            if (cols <= 0) cols = 1;
            int rows = (n + cols - 1) / cols;
            int cw = Math.Max(1, area.Width / cols), rh = Math.Max(rowHeight, rows > 0 ? area.Height / rows : rowHeight);
            if (rows * rowHeight > area.Height) rh = rowHeight;
            for (int i = 0; i < n; i++)
            {
                int r = i / cols, c = i % cols;
                buttons[i].Bounds = new Rectangle(area.X + c * cw + 2, area.Y + r * rh, cw - 4, rh);
            }
        }

        protected override void UpdateInnerControl()
        {
            int sel = SelectedIndex;
            for (int i = 0; i < buttons.Count; i++) { buttons[i].Checked = i == sel; buttons[i].TabStop = i == Math.Max(0, sel); }
        }

        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            RaiseSelectedIndexChanged();
        }

        void RaiseSelectedIndexChanged()
        {
            RefreshInner();
            int sel = SelectedIndex;
            if (sel != lastIndex) { lastIndex = sel; Properties.RaiseSelectedIndexChanged(this); }
        }

        public override string Text { get => DisplayText; set => SelectedIndex = IndexOfText(value); }

        int IndexOfText(string text)
        {
            for (int i = 0; i < Properties.Items.Count; i++) if (Properties.Items[i].Description == text) return i;
            return -1;
        }

        protected override void ApplyAppearance()
        {
            base.ApplyAppearance();
            var a = Properties.Appearance;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) panel.BackColor = a.BackColor;
        }
    }
}
