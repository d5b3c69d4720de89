// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseEdit.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>Base of the editors: a Control hosting a real WinForms control (the inner control) that does the editing.
    /// EditValue is the value; the inner control shows its display text; EditValueChanging/EditValueChanged are raised
    /// (through Properties, so handlers on a repository item see them too) whenever the value changes.</summary>
    public class BaseEdit : Control, ISupportInitialize
    {
        readonly RepositoryItem properties;
        Control inner;
        object editValue, oldEditValue;
        int innerUpdate;
        string errorText = "", toolTip = "", toolTipTitle = "";
        ToolTipController toolTipController;
        SuperToolTip superTip;

        public BaseEdit()
        {
            SetStyle(ControlStyles.Selectable, false);
            properties = CreateRepositoryItem();
            properties.SetOwnerEdit(this);
        }

        protected virtual RepositoryItem CreateRepositoryItem() => new RepositoryItem();

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItem Properties => properties;
        public virtual string EditorTypeName => properties.EditorTypeName;
        protected override Size DefaultSize => new Size(100, 20);

        /// <summary>The real control doing the editing (docked to fill, below any side buttons).</summary>
        protected internal Control InnerControl => inner;

        protected void SetInnerControl(Control control)
        {
            if (inner != null) { Controls.Remove(inner); }
            inner = control;
            if (control == null) return;
            control.Dock = DockStyle.None;
            Controls.Add(control);
            control.BringToFront();
            PerformLayout();
            control.KeyDown += (s, e) => OnKeyDown(e);
            control.KeyUp += (s, e) => OnKeyUp(e);
            control.KeyPress += (s, e) => OnKeyPress(e);
            control.Click += (s, e) => OnClick(e);
            control.DoubleClick += (s, e) => OnDoubleClick(e);
            control.MouseDown += (s, e) => OnMouseDown(Translate(control, e));
            control.MouseUp += (s, e) => OnMouseUp(Translate(control, e));
            control.MouseMove += (s, e) => OnMouseMove(Translate(control, e));
            control.MouseEnter += (s, e) => OnMouseEnter(e);
            control.MouseLeave += (s, e) => OnMouseLeave(e);
            control.MouseWheel += (s, e) => OnMouseWheel(Translate(control, e));
            control.GotFocus += (s, e) => OnGotFocus(e);
            control.LostFocus += (s, e) => OnLostFocus(e);
            control.PreviewKeyDown += (s, e) => OnPreviewKeyDown(e);
            ApplyAppearance();
        }

        /// <summary>Puts the inner control into the space the side buttons leave (done here rather than by docking: Mono's
        /// docking leaves a multi-line text box at its single-line height inside a plain control).</summary>
        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            if (inner == null) return;
            var r = ClientRectangle;
            foreach (Control c in Controls)
            {
                if (c == inner || c.Width == 0) continue; // (not Visible: that reads false while a parent is hidden)
                if (c.Dock == DockStyle.Left) { r.X += c.Width; r.Width -= c.Width; }
                else if (c.Dock == DockStyle.Right) r.Width -= c.Width;
            }
            if (r.Width < 0) r.Width = 0;
            if (inner.Bounds != r) inner.Bounds = r;
        }

        MouseEventArgs Translate(Control from, MouseEventArgs e)
        {
            return new MouseEventArgs(e.Button, e.Clicks, e.X + from.Left, e.Y + from.Top, e.Delta);
        }

        // ---- value ----

        [Bindable(true)]
        public virtual object EditValue
        {
            get => editValue;
            set => SetEditValue(value, true);
        }

        public bool IsModified { get; set; }

        /// <summary>Changes the value (raising EditValueChanging, which may cancel it, then EditValueChanged);
        /// when <paramref name="showIt"/> the inner control is updated to show the new value.</summary>
        protected internal bool SetEditValue(object value, bool showIt)
        {
            if (ValuesEqual(value, editValue))
            {
                if (showIt) RefreshInner();
                return false;
            }
            var changing = new ChangingEventArgs(editValue, value);
            properties.RaiseEditValueChanging(this, changing);
            if (changing.Cancel) { RefreshInner(); return false; }
            oldEditValue = editValue;
            editValue = changing.NewValue;
            if (!showIt) IsModified = true;
            if (showIt || !ReferenceEquals(changing.NewValue, value)) RefreshInner();
            OnEditValueChanged();
            return true;
        }

        internal static bool ValuesEqual(object a, object b)
        {
            if (a == null && b == null) return true;
            if (a == null || b == null) return false;
            if (a is DBNull || b is DBNull) return a is DBNull && b is DBNull;
            return a.GetType() == b.GetType() && Equals(a, b);
        }

        protected virtual void OnEditValueChanged()
        {
            properties.RaiseEditValueChanged(this, EventArgs.Empty);
            OnTextChanged(EventArgs.Empty);
        }

        /// <summary>Shows the current value in the inner control without raising value events.</summary>
        protected void RefreshInner()
        {
            innerUpdate++;
            try { UpdateInnerControl(); } finally { innerUpdate--; }
        }

        /// <summary>True while the inner control is being updated from the value (its change events are ours, not the user's).</summary>
        protected bool UpdatingInner => innerUpdate > 0;

        protected virtual void UpdateInnerControl() { }

        /// <summary>The text shown for the value.</summary>
        public virtual string DisplayText => properties.GetDisplayText(editValue);

        public override string Text
        {
            get => inner != null ? DisplayText : base.Text;
            set => EditValue = value;
        }

        public event EventHandler EditValueChanged { add => properties.EditValueChanged += value; remove => properties.EditValueChanged -= value; }
        public event ChangingEventHandler EditValueChanging { add => properties.EditValueChanging += value; remove => properties.EditValueChanging -= value; }

        public void Reset() { EditValue = null; }
        public virtual void SelectAll() { }
        public virtual void DeselectAll() { }

        /// <summary>Enter moves the focus to the next control.</summary>
        public bool EnterMoveNextControl { get; set; }

        /// <summary>The editor's layout (client and text areas, border).</summary>
        public virtual DevExpress.XtraEditors.ViewInfo.BaseEditViewInfo GetViewInfo() => new DevExpress.XtraEditors.ViewInfo.BaseEditViewInfo(this);

        public bool ReadOnly { get => properties.ReadOnly; set => properties.ReadOnly = value; }

        // ---- error text / tooltips ----

        public string ToolTip { get => toolTip; set { toolTip = value ?? ""; UpdateToolTip(); } }
        public string ToolTipTitle { get => toolTipTitle; set { toolTipTitle = value ?? ""; UpdateToolTip(); } }
        public ToolTipIconType ToolTipIconType { get; set; }
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; UpdateToolTip(); } }
        public DefaultBoolean AllowHtmlTextInToolTip { get; set; }
        public ToolTipAnchor ToolTipAnchor { get; set; }
        public ToolTipController ToolTipController { get => toolTipController; set { toolTipController = value; UpdateToolTip(); } }

        void UpdateToolTip()
        {
            var c = toolTipController ?? ToolTipController.DefaultController;
            foreach (var target in new[] { (Control)this, inner })
            {
                if (target == null) continue;
                c.SetToolTip(target, toolTip);
                c.SetTitle(target, toolTipTitle);
                if (superTip != null) c.SetSuperTip(target, superTip);
                if (toolTipController != null) toolTipController.Attach(target);
            }
        }

        public UserLookAndFeel LookAndFeel => properties.LookAndFeel;
        /// <summary>The bar manager or ribbon that would show this editor's menus (kept; the editors' menus are WinForms menus).</summary>
        public DevExpress.Utils.Menu.IDXMenuManager MenuManager { get; set; }
        public BorderStyles BorderStyle { get => properties.BorderStyle; set => properties.BorderStyle = value; }

        // ---- settings ----

        /// <summary>Called when a setting in Properties changed: shows the settings on the inner control.</summary>
        protected internal virtual void OnPropertiesChanged()
        {
            ApplyAppearance();
            if (inner != null) inner.Enabled = properties.Enabled;
            RefreshInner();
        }

        protected virtual void ApplyAppearance()
        {
            var a = properties.Appearance;
            if (a.Options.UseFont && a.FontOrNull != null) Font = a.GetFont(Font);
            if (inner == null) return;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty)
            {
                // A text box cannot be transparent: it takes the colour of what it stands on (when that is not transparent too).
                try { inner.BackColor = a.BackColor; }
                catch (ArgumentException) { inner.BackColor = Parent != null && Parent.BackColor.A == 255 ? Parent.BackColor : SystemColors.Control; }
            }
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) inner.ForeColor = a.ForeColor;
        }

        protected override void OnBackColorChanged(EventArgs e)
        {
            base.OnBackColorChanged(e);
            if (inner != null && !properties.Appearance.Options.UseBackColor) inner.BackColor = BackColor;
        }

        protected override void OnForeColorChanged(EventArgs e)
        {
            base.OnForeColorChanged(e);
            if (inner != null && !properties.Appearance.Options.UseForeColor) inner.ForeColor = ForeColor;
        }

        // ---- focus ----

        public override bool Focused => inner != null ? inner.Focused || base.Focused : base.Focused;

        public new bool Focus()
        {
            if (inner != null && inner.CanFocus) return inner.Focus();
            return base.Focus();
        }

        protected override void Select(bool directed, bool forward)
        {
            if (inner != null && inner.CanSelect) inner.Select();
            else base.Select(directed, forward);
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            if (inner != null && !inner.ContainsFocus && inner.CanFocus) inner.Focus();
        }

        protected override void OnEnter(EventArgs e) { base.OnEnter(e); properties.RaiseEnter(this, e); }
        protected override void OnLeave(EventArgs e) { base.OnLeave(e); properties.RaiseLeave(this, e); }
        protected override void OnClick(EventArgs e) { base.OnClick(e); properties.RaiseClick(this, e); }
        protected override void OnDoubleClick(EventArgs e) { base.OnDoubleClick(e); properties.RaiseDoubleClick(this, e); }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (!e.Handled) properties.RaiseKeyDown(this, e);
            if (!e.Handled && EnterMoveNextControl && e.KeyCode == Keys.Enter && e.Modifiers == Keys.None && !(InnerControl is TextBox tb && tb.Multiline))
            {
                FindForm()?.SelectNextControl(this, true, true, true, true);
                e.Handled = true;
            }
        }
        protected override void OnKeyUp(KeyEventArgs e) { base.OnKeyUp(e); if (!e.Handled) properties.RaiseKeyUp(this, e); }
        protected override void OnKeyPress(KeyPressEventArgs e) { base.OnKeyPress(e); if (!e.Handled) properties.RaiseKeyPress(this, e); }
        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); properties.RaiseMouseDown(this, e); }
        protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); properties.RaiseMouseUp(this, e); }
        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); properties.RaiseMouseLeave(this, e); }
        protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); if (!e.Cancel) properties.RaiseValidating(this, e); }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            if (inner != null) inner.Enabled = Enabled && properties.Enabled;
        }

        // ---- ISupportInitialize ----

        public virtual void BeginInit() { properties.BeginInit(); }
        public virtual void EndInit() { properties.EndInit(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { properties.Dispose(); }
            base.Dispose(disposing);
        }
    }
}
