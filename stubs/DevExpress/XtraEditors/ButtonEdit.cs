// Stand-in for the DevExpress WinForms suite (not served by any registry): ButtonEdit.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A text editor with buttons at its side (real Buttons); pressing one raises ButtonPressed then ButtonClick.</summary>
    public class ButtonEdit : TextEdit
    {
        Panel rightPanel, leftPanel;
        bool buttonsBuilt;

        public ButtonEdit() { }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemButtonEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        public override string EditorTypeName => "ButtonEdit";

        public event ButtonPressedEventHandler ButtonClick { add => Properties.ButtonClick += value; remove => Properties.ButtonClick -= value; }
        public event ButtonPressedEventHandler ButtonPressed { add => Properties.ButtonPressed += value; remove => Properties.ButtonPressed -= value; }

        /// <summary>Whether the inner control draws its own drop-down arrow (then Combo/DropDown buttons are not drawn again).</summary>
        protected virtual bool HasOwnDropDownButton => false;

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            if (Properties.Buttons.Count == 0 && !Properties.IsLoading)
            {
                var b = Properties.CreateDefaultButton();
                if (b != null) Properties.Buttons.Add(b);
            }
            BuildButtons();
        }

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (InnerControl is TextBox tb)
            {
                var style = Properties.TextEditStyle;
                tb.ReadOnly = Properties.ReadOnly || style != TextEditStyles.Standard;
                tb.Visible = style != TextEditStyles.HideTextEditor;
            }
            if (buttonsBuilt || IsHandleCreated) BuildButtons();
        }

        /// <summary>Makes one real button per visible editor button, right (or left) of the text.</summary>
        void BuildButtons()
        {
            buttonsBuilt = true;
            if (rightPanel == null)
            {
                rightPanel = new Panel { Dock = DockStyle.Right, Width = 0 };
                leftPanel = new Panel { Dock = DockStyle.Left, Width = 0 };
                Controls.Add(rightPanel);
                Controls.Add(leftPanel);
                InnerControl?.BringToFront();
            }
            rightPanel.Controls.Clear(); leftPanel.Controls.Clear();
            int rw = 0, lw = 0;
            var list = new List<EditorButton>();
            foreach (EditorButton b in Properties.Buttons) list.Add(b);
            list.Reverse();
            foreach (var eb in list)
            {
                if (!eb.Visible) continue;
                if (HasOwnDropDownButton && (eb.Kind == ButtonPredefines.Combo || eb.Kind == ButtonPredefines.DropDown || eb.Kind == ButtonPredefines.SpinUp || eb.Kind == ButtonPredefines.SpinDown)) continue;
                // A spin editor's first button is its spin button, drawn by the inner control's own arrows.
                if (this is BaseSpinEdit && Properties.Buttons[0] == eb) continue;
                // Each editor button becomes a real WinForms Button docked in a side panel in this
                // stub, whereas DevExpress draws editor buttons inside the editor itself, styled
                // by its LookAndFeel.
                var btn = new GlyphButton
                {
                    Dock = eb.IsLeft ? DockStyle.Left : DockStyle.Right,
                    Width = eb.Width > 0 ? eb.Width : Math.Max(18, Math.Min(24, Height)),
                    Glyph = eb.ImageOptions.ResolvedImage != null ? "" : eb.DisplayText,
                    Image = eb.ImageOptions.ResolvedImage,
                    Enabled = eb.Enabled && Enabled,
                    TabStop = false,
                    FlatStyle = FlatStyle.Standard,
                    Tag = eb,
                    Margin = Padding.Empty,
                    Padding = Padding.Empty
                };
                if (!string.IsNullOrEmpty(eb.ToolTip)) DevExpress.Utils.ToolTipController.DefaultController.SetToolTip(btn, eb.ToolTip);
                btn.MouseDown += (s, e) => { if (e.Button == MouseButtons.Left) PerformPress((EditorButton)((Button)s).Tag); };
                btn.Click += (s, e) => PerformClick((EditorButton)((Button)s).Tag);
                if (eb.IsLeft) { leftPanel.Controls.Add(btn); lw += btn.Width; }
                else { rightPanel.Controls.Add(btn); rw += btn.Width; }
            }
            rightPanel.Width = rw; leftPanel.Width = lw;
            rightPanel.Visible = rw > 0; leftPanel.Visible = lw > 0;
        }

        void PerformPress(EditorButton button)
        {
            if (button == null) return;
            Properties.RaiseButtonPressed(this, new ButtonPressedEventArgs(button));
        }

        /// <summary>Presses the button the way a click does.</summary>
        public void PerformClick(EditorButton button)
        {
            if (button == null) return;
            OnClickButton(button);
        }

        protected virtual void OnClickButton(EditorButton button)
        {
            Properties.RaiseButtonClick(this, new ButtonPressedEventArgs(button));
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            if (buttonsBuilt) BuildButtons();
        }
    }
}
