// Stand-in for the DevExpress WinForms suite (not served by any registry): TextEdit.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A single-line text editor: a real TextBox (TextBoxMaskBox) whose text and EditValue stay in step.</summary>
    public class TextEdit : BaseEdit
    {
        public TextEdit()
        {
            var c = CreateInner();
            SetInnerControl(c);
            c.TextChanged += (s, e) => OnInnerTextChanged();
            ApplyProperties();
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTextEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)base.Properties;
        public override string EditorTypeName => "TextEdit";

        /// <summary>The real control that holds the text (a TextBoxMaskBox for text editors).</summary>
        protected virtual Control CreateInner() => new TextBoxMaskBox();


        /// <summary>The user typed: the text becomes the value.</summary>
        public event TextEditCustomHighlightTextEventHandler CustomHighlightText;

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            var args = new TextEditCustomHighlightTextEventArgs(Text);
            CustomHighlightText?.Invoke(this, args);
            Properties.RaiseCustomHighlightText(this, args);
        }

        protected virtual void OnInnerTextChanged()
        {
            if (UpdatingInner) return;
            var text = InnerControl.Text;
            object value = text;
            if (text.Length == 0 && (EditValue == null || EditValue is DBNull)) value = EditValue;
            SetEditValue(value, false);
        }

        public override string DisplayText
        {
            get
            {
                if (EditValue == null || EditValue is DBNull) return "";
                if (EditValue is string s) return s;
                return Properties.GetDisplayText(Focused ? Properties.EditFormat : Properties.DisplayFormat, EditValue);
            }
        }

        public override string Text
        {
            get => InnerControl.Text;
            set => EditValue = value;
        }

        protected override void UpdateInnerControl()
        {
            var t = DisplayText;
            if (InnerControl.Text != t) InnerControl.Text = t;
        }

        protected internal override void OnPropertiesChanged()
        {
            ApplyProperties();
            base.OnPropertiesChanged();
        }

        protected virtual void ApplyProperties()
        {
            var p = Properties;
            if (InnerControl is TextBox tb)
            {
                tb.ReadOnly = p.ReadOnly;
                // A MaxLength of zero or less caps the inner box at the TextBox default of 32767
                // characters in this stub, while DevExpress treats 0 as no limit.
                tb.MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
                tb.PasswordChar = p.PasswordChar;
                tb.UseSystemPasswordChar = p.UseSystemPasswordChar;
                tb.CharacterCasing = p.CharacterCasing;
                tb.HideSelection = p.HideSelection;
                tb.TextAlign = p.Appearance.TextOptions.ToHorizontalAlignment();
                tb.BorderStyle = p.BorderStyle == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None
                    : p.BorderStyle == BorderStyles.Simple || p.BorderStyle == BorderStyles.Flat || p.BorderStyle == BorderStyles.UltraFlat ? System.Windows.Forms.BorderStyle.FixedSingle
                    : System.Windows.Forms.BorderStyle.Fixed3D;
            }
        }

        // ---- text box members ----

        public int SelectionStart
        {
            get => InnerControl is TextBoxBase t ? t.SelectionStart : InnerControl is ComboBox c ? c.SelectionStart : 0;
            set { if (InnerControl is TextBoxBase t) t.SelectionStart = value; else if (InnerControl is ComboBox c) c.SelectionStart = value; }
        }

        public int SelectionLength
        {
            get => InnerControl is TextBoxBase t ? t.SelectionLength : InnerControl is ComboBox c ? c.SelectionLength : 0;
            set { if (InnerControl is TextBoxBase t) t.SelectionLength = value; else if (InnerControl is ComboBox c) c.SelectionLength = value; }
        }

        public string SelectedText
        {
            get => InnerControl is TextBoxBase t ? t.SelectedText : InnerControl is ComboBox c ? c.SelectedText : "";
            set { if (InnerControl is TextBoxBase t) t.SelectedText = value; else if (InnerControl is ComboBox c) c.SelectedText = value; }
        }

        public void Select(int start, int length)
        {
            if (InnerControl is TextBoxBase t) t.Select(start, length);
            else if (InnerControl is ComboBox c) c.Select(start, length);
        }

        public override void SelectAll()
        {
            if (InnerControl is TextBoxBase t) t.SelectAll();
            else if (InnerControl is ComboBox c) c.SelectAll();
        }

        public override void DeselectAll() { if (InnerControl is TextBoxBase t) t.DeselectAll(); }
        public void Copy() { if (InnerControl is TextBoxBase t) t.Copy(); }
        public void Cut() { if (InnerControl is TextBoxBase t) t.Cut(); }
        public void Paste() { if (InnerControl is TextBoxBase t) t.Paste(); }
        public void Undo() { if (InnerControl is TextBoxBase t) t.Undo(); }
        public bool CanUndo => InnerControl is TextBoxBase t && t.CanUndo;
        public void ClearUndo() { if (InnerControl is TextBoxBase t) t.ClearUndo(); }
        public void ScrollToCaret() { if (InnerControl is TextBoxBase t) t.ScrollToCaret(); }
        public int MaxLength { get => Properties.MaxLength; set => Properties.MaxLength = value; }

    }
}
