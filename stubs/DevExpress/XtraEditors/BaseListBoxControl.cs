// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseListBoxControl.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    /// <summary>Base of the list boxes: a real ListBox drawn item by item; DrawItem handlers may draw an item themselves.</summary>
    public class BaseListBoxControl : ListBox, ISupportInitialize
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        readonly ControlToolTips tips;
        BorderStyles borderStyle;

        public new event ListBoxDrawItemEventHandler DrawItem;

        public BaseListBoxControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            tips = new ControlToolTips(this);
            DrawMode = DrawMode.OwnerDrawFixed;
            IntegralHeight = false;
            BackColor = SystemColors.Window;
            appearance.Changed += (s, e) =>
            {
                if (appearance.Options.UseFont && appearance.FontOrNull != null) Font = appearance.GetFont(Font);
                if (appearance.Options.UseForeColor && !appearance.ForeColor.IsEmpty) ForeColor = appearance.ForeColor;
                if (appearance.Options.UseBackColor && !appearance.BackColor.IsEmpty) BackColor = appearance.BackColor;
                Invalidate();
            };
        }

        public AppearanceObject Appearance => appearance;
        public UserLookAndFeel LookAndFeel => lookAndFeel;
        public new BorderStyles BorderStyle
        {
            get => borderStyle;
            set
            {
                borderStyle = value;
                base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None
                    : value == BorderStyles.Style3D || value == BorderStyles.Default ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.FixedSingle;
            }
        }
        /// <summary>
        /// HotTrackItems, ItemAutoHeight, ItemPadding and HighlightedItemStyle are only stored in
        /// this stub and never read by the drawing; in DevExpress, HotTrackItems highlights the
        /// item under the mouse pointer.
        /// </summary>
        public bool HotTrackItems { get; set; }
        public bool ItemAutoHeight { get; set; }
        public Padding ItemPadding { get; set; }
        public bool ShowFocusRect { get; set; } = true;
        public bool HighlightedItemStyle { get; set; }
        public SortOrder SortOrder { get => Sorted ? SortOrder.Ascending : SortOrder.None; set => Sorted = value != SortOrder.None; }
        public string ToolTip { get => tips.Text; set => tips.Text = value; }
        public ToolTipController ToolTipController { get => tips.Controller; set => tips.Controller = value; }

        public int ItemCount => Items.Count;

        public string GetItemText(int index) => index >= 0 && index < Items.Count ? GetItemText(Items[index]) : "";

        /// <summary>The value of the item at the index: its ValueMember field when bound, the item's Value for list box items, else the item.</summary>
        public object GetItemValue(int index)
        {
            if (index < 0 || index >= Items.Count) return null;
            var item = Items[index];
            if (item is ListBoxItem li) return li.Value;
            return string.IsNullOrEmpty(ValueMember) ? item : FilterItemOnProperty(item, ValueMember);
        }

        public object GetItem(int index) => index >= 0 && index < Items.Count ? Items[index] : null;

        public new object SelectedValue
        {
            get => DataSource != null ? base.SelectedValue : GetItemValue(SelectedIndex);
            set
            {
                if (DataSource != null) { base.SelectedValue = value; return; }
                for (int i = 0; i < Items.Count; i++) if (Equals(GetItemValue(i), value)) { SelectedIndex = i; return; }
                SelectedIndex = -1;
            }
        }

        public int FindItem(object value) { for (int i = 0; i < Items.Count; i++) if (Equals(GetItemValue(i), value)) return i; return -1; }

        /// <summary>
        /// Items are drawn here with system colors and TextRenderer, whatever LookAndFeel holds,
        /// whereas DevExpress paints list box items with the active skin.
        /// </summary>
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            if (e.Index < 0 || e.Index >= Items.Count) { e.DrawBackground(); return; }
            var args = new ListBoxDrawItemEventArgs(e.Graphics, (AppearanceObject)appearance.Clone(), e.Bounds, Items[e.Index], e.Index, e.State);
            DrawItem?.Invoke(this, args);
            if (!args.Handled) { itemAppearance = args.Appearance; DrawItemCore(e); itemAppearance = null; }
        }

        /// <summary>Draws one item: background, then text (subclasses add a check box or an image).</summary>
        protected virtual void DrawItemCore(DrawItemEventArgs e)
        {
            e.DrawBackground();
            DrawItemText(e, e.Bounds);
            if (ShowFocusRect) e.DrawFocusRectangle();
        }

        AppearanceObject itemAppearance;

        protected void DrawItemText(DrawItemEventArgs e, Rectangle r)
        {
            var a = itemAppearance;
            var fore = (e.State & DrawItemState.Selected) != 0 ? SystemColors.HighlightText : a != null && a.Options.UseForeColor && !a.ForeColor.IsEmpty ? a.ForeColor : ForeColor;
            bool enabled = !(Items[e.Index] is CheckedListBoxItem ci) || ci.Enabled;
            if (!enabled || !Enabled) fore = SystemColors.GrayText;
            TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), a != null ? a.GetFont(Font) : Font, r, fore,
                TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
        }

        /// <summary>
        /// Both do nothing in this stub, whereas in DevExpress they bracket initialization so that
        /// updates wait until EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
