// Stand-in for the DevExpress WinForms suite (not served by any registry): CheckEdit.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A check box editor: a real CheckBox (a RadioButton when CheckStyle is Radio). EditValue is
    /// ValueChecked/ValueUnchecked/ValueGrayed; Checked and CheckState follow it; Text is Properties.Caption.</summary>
    public class CheckEdit : BaseEdit
    {
        bool applying;

        public CheckEdit()
        {
            MakeInner();
            base.EditValue = false;
            RefreshInner();
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)base.Properties;
        public override string EditorTypeName => "CheckEdit";
        protected override Size DefaultSize => new Size(75, 19);

        public event EventHandler CheckedChanged { add => Properties.CheckedChanged += value; remove => Properties.CheckedChanged -= value; }
        public event EventHandler CheckStateChanged { add => Properties.CheckStateChanged += value; remove => Properties.CheckStateChanged -= value; }

        void MakeInner()
        {
            bool radio = Properties.CheckStyle == CheckStyles.Radio;
            if (InnerControl != null && (InnerControl is RadioButton) == radio) return;
            // A real WinForms CheckBox or RadioButton draws the glyph in this stub, whereas
            // DevExpress paints the check glyph itself according to its check style and skin.
            ButtonBase b;
            if (radio)
            {
                var r = new RadioButton { AutoCheck = false };
                r.Click += (s, e) => { if (!Properties.ReadOnly) Checked = Properties.RadioGroupIndex < 0 ? !Checked : true; };
                b = r;
            }
            else
            {
                var c = new CheckBox { AutoCheck = false };
                c.Click += (s, e) => { if (!Properties.ReadOnly) Toggle(); };
                b = c;
            }
            b.UseMnemonic = true;
            SetInnerControl(b);
            RefreshInner();
        }

        void Toggle()
        {
            var st = CheckState;
            CheckState = st == CheckState.Unchecked ? CheckState.Checked
                : st == CheckState.Checked && Properties.AllowGrayed ? CheckState.Indeterminate : CheckState.Unchecked;
        }

        public bool Checked
        {
            get => CheckState == CheckState.Checked;
            set => CheckState = value ? CheckState.Checked : CheckState.Unchecked;
        }

        public CheckState CheckState
        {
            get => Properties.GetStateByValue(EditValue);
            set => EditValue = Properties.GetValueByState(value);
        }

        public override string Text
        {
            get => Properties.Caption;
            set => Properties.Caption = value;
        }

        public override string DisplayText => Properties.Caption;

        CheckState shownState = CheckState.Unchecked;

        protected override void OnEditValueChanged()
        {
            var before = shownState;
            shownState = CheckState;
            base.OnEditValueChanged();
            if (before != shownState)
            {
                if (shownState == CheckState.Checked) UncheckGroup();
                Properties.RaiseCheckedChanged(this);
                Properties.RaiseCheckStateChanged(this);
            }
        }

        /// <summary>Radio-style check editors with the same RadioGroupIndex in this container are unchecked.</summary>
        void UncheckGroup()
        {
            if (Properties.RadioGroupIndex < 0 || Parent == null) return;
            foreach (Control c in Parent.Controls)
                if (c != this && c is CheckEdit other && other.Properties.RadioGroupIndex == Properties.RadioGroupIndex && other.Checked)
                    other.Checked = false;
        }

        protected override void UpdateInnerControl()
        {
            var st = CheckState;
            if (InnerControl is CheckBox cb) { cb.ThreeState = Properties.AllowGrayed; cb.CheckState = st; }
            else if (InnerControl is RadioButton rb) rb.Checked = st == CheckState.Checked;
        }

        protected internal override void OnPropertiesChanged()
        {
            if (applying) return;
            applying = true;
            try
            {
                MakeInner();
                var b = (ButtonBase)InnerControl;
                b.Text = Properties.Caption;
                bool far = Properties.GlyphAlignment == HorzAlignment.Far;
                bool center = Properties.GlyphAlignment == HorzAlignment.Center;
                var align = center ? ContentAlignment.MiddleCenter : far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleLeft;
                if (b is CheckBox cb) cb.CheckAlign = align; else if (b is RadioButton rb) rb.CheckAlign = align;
                b.TextAlign = Properties.Appearance.TextOptions.ToContentAlignment(far ? HorzAlignment.Near : HorzAlignment.Near);
                if (b is CheckBox c2) c2.RightToLeft = far ? RightToLeft.No : RightToLeft.Inherit;
                base.OnPropertiesChanged();
            }
            finally { applying = false; }
        }
    }
}
