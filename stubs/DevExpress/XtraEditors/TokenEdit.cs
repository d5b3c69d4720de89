// Stand-in for the DevExpress WinForms suite (not served by any registry): TokenEdit.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>An editor showing its value as tokens (one real label per token, then a text box to type more).
    /// EditValue is the tokens' values joined by ", ". Typing a text and a separator adds a token (in Manual mode any text,
    /// otherwise a known token's description or value). Its lines wrap, and it grows with them (never below the height
    /// it was given), as DevExpress's TokenEdit does.</summary>
    public class TokenEdit : BaseEdit
    {
        readonly LinesPanel panel = new LinesPanel { WrapContents = true, BackColor = SystemColors.Window, BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D };
        readonly TextBox typing = new TextBox { BorderStyle = System.Windows.Forms.BorderStyle.None, Width = 80, Margin = new Padding(3, 2, 3, 1) };
        readonly List<Label> tokenLabels = new List<Label>();
        int givenHeight;
        bool fitting;

        /// <summary>The tokens' panel, telling when it has placed its lines.</summary>
        class LinesPanel : FlowLayoutPanel
        {
            public event EventHandler Placed;
            protected override void OnLayout(LayoutEventArgs levent) { base.OnLayout(levent); Placed?.Invoke(this, EventArgs.Empty); }
        }

        public TokenEdit()
        {
            SetInnerControl(panel);
            panel.Placed += (s, e) => FitLines();
            panel.Controls.Add(typing);
            typing.KeyPress += OnTypingKeyPress;
            typing.KeyDown += (s, e) => { if (e.KeyCode == Keys.Back && typing.Text.Length == 0 && !Properties.ReadOnly) RemoveLast(); };
            typing.Validated += (s, e) => AcceptTyped();
            panel.Click += (s, e) => typing.Focus();
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            if (!fitting) givenHeight = Height;
            base.OnSizeChanged(e);
        }

        /// <summary>As tall as the placed lines need, but not below the given height.</summary>
        void FitLines()
        {
            if (fitting || givenHeight == 0) return;
            int bottom = 0;
            foreach (Control c in panel.Controls) bottom = Math.Max(bottom, c.Bottom + c.Margin.Bottom);
            fitting = true;
            try { Height = Math.Max(givenHeight, bottom + panel.Padding.Bottom + panel.Height - panel.ClientSize.Height); }
            finally { fitting = false; }
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTokenEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemTokenEdit Properties => (RepositoryItemTokenEdit)base.Properties;
        public override string EditorTypeName => "TokenEdit";

        /// <summary>Whether any token is shown.</summary>
        public bool HasTokens => SelectedValues().Count > 0;

        List<string> SelectedValues()
        {
            var l = new List<string>();
            var v = EditValue;
            if (v == null || v is DBNull) return l;
            foreach (var part in Convert.ToString(v).Split(Properties.SeparatorChars))
                if (part.Trim().Length > 0) l.Add(part.Trim());
            return l;
        }

        /// <summary>The token under a point of the editor.</summary>
        public TokenEditHitInfo CalcHitInfo(Point pt)
        {
            foreach (var l in tokenLabels)
            {
                var r = l.Bounds; r.Offset(panel.Left, panel.Top);
                if (r.Contains(pt)) return new TokenEditHitInfo((TokenEditToken)l.Tag);
            }
            return new TokenEditHitInfo(null);
        }

        protected override void UpdateInnerControl()
        {
            panel.SuspendLayout();
            foreach (var l in tokenLabels) { panel.Controls.Remove(l); l.Dispose(); }
            tokenLabels.Clear();
            int i = 0;
            foreach (var v in SelectedValues())
            {
                var token = Properties.Tokens.FindByValue(v) ?? new TokenEditToken(v, v);
                var l = new Label
                {
                    Text = token.Description, Tag = token, AutoSize = true, BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle,
                    BackColor = Color.FromArgb(0xDD, 0xE8, 0xF6), Margin = new Padding(2), Padding = new Padding(2, 1, 2, 1),
                    UseCompatibleTextRendering = true // (Mono's other rendering sizes a bordered, padded label too low for its text and draws none)
                };
                l.Click += (s, e) => Properties.RaiseTokenClick(this, new TokenEditTokenClickEventArgs((TokenEditToken)((Label)s).Tag));
                l.MouseUp += (s, e) => OnMouseUp(new MouseEventArgs(e.Button, e.Clicks, e.X + ((Label)s).Left + panel.Left, e.Y + ((Label)s).Top + panel.Top, e.Delta));
                l.MouseMove += (s, e) => OnMouseMove(new MouseEventArgs(e.Button, e.Clicks, e.X + ((Label)s).Left + panel.Left, e.Y + ((Label)s).Top + panel.Top, e.Delta));
                tokenLabels.Add(l);
                panel.Controls.Add(l);
                panel.Controls.SetChildIndex(l, i++);
            }
            typing.ReadOnly = Properties.ReadOnly;
            panel.ResumeLayout();
        }

        public override string Text { get => DisplayText; set => EditValue = value; }

        public override string DisplayText
        {
            get
            {
                var parts = new List<string>();
                foreach (var v in SelectedValues()) parts.Add((Properties.Tokens.FindByValue(v) ?? new TokenEditToken(v, v)).Description);
                return string.Join(", ", parts);
            }
        }

        void OnTypingKeyPress(object sender, KeyPressEventArgs e)
        {
            if (Array.IndexOf(Properties.SeparatorChars, e.KeyChar) >= 0 || e.KeyChar == '\r') { e.Handled = true; AcceptTyped(); }
        }

        void AcceptTyped()
        {
            var text = typing.Text.Trim();
            if (text.Length == 0 || Properties.ReadOnly) return;
            TokenEditToken token = null;
            foreach (TokenEditToken t in Properties.Tokens)
                if (string.Equals(t.Description, text, StringComparison.OrdinalIgnoreCase) || string.Equals(Convert.ToString(t.Value), text, StringComparison.OrdinalIgnoreCase)) token = t;
            if (token == null)
            {
                if (Properties.EditMode != TokenEditMode.Manual) return;
                token = new TokenEditToken(text, text);
                Properties.Tokens.Add(token);
            }
            typing.Text = "";
            var values = SelectedValues();
            if (!values.Contains(Convert.ToString(token.Value))) values.Add(Convert.ToString(token.Value));
            SetEditValue(string.Join(", ", values), true);
        }

        void RemoveLast()
        {
            var values = SelectedValues();
            if (values.Count == 0) return;
            values.RemoveAt(values.Count - 1);
            SetEditValue(values.Count == 0 ? null : string.Join(", ", values), true);
        }
    }
}
