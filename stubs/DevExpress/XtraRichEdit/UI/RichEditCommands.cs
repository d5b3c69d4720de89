// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.RichEditCommands.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Globalization;

namespace DevExpress.XtraRichEdit.UI
{
    /// <summary>The rich-edit bar commands, carried out on a RichTextBox-based editor's selection.</summary>
    internal static class RichEditCommands
    {
        public static void Run(string command, RichEditControl box)
        {
            if (box == null || box.IsDisposed) return;
            Font font = box.SelectionFont ?? box.Font;
            switch (command)
            {
                case "Bold": box.SelectionFont = new Font(font, font.Style ^ FontStyle.Bold); break;
                case "Italic": box.SelectionFont = new Font(font, font.Style ^ FontStyle.Italic); break;
                case "Underline": box.SelectionFont = new Font(font, font.Style ^ FontStyle.Underline); break;
                case "Strikeout": box.SelectionFont = new Font(font, font.Style ^ FontStyle.Strikeout); break;
                case "Superscript": box.SelectionCharOffset = box.SelectionCharOffset > 0 ? 0 : 4; break;
                case "Subscript": box.SelectionCharOffset = box.SelectionCharOffset < 0 ? 0 : -4; break;
                case "Grow": box.SelectionFont = new Font(font.FontFamily, font.SizeInPoints + 1f, font.Style); break;
                case "Shrink": box.SelectionFont = new Font(font.FontFamily, Math.Max(1f, font.SizeInPoints - 1f), font.Style); break;
                case "ForeColor":
                    using (var dlg = new ColorDialog { Color = box.SelectionColor })
                        if (dlg.ShowDialog(box) == DialogResult.OK) box.SelectionColor = dlg.Color;
                    break;
                case "BackColor":
                    using (var dlg = new ColorDialog { Color = box.SelectionBackColor })
                        if (dlg.ShowDialog(box) == DialogResult.OK) box.SelectionBackColor = dlg.Color;
                    break;
                case "AlignLeft": box.SelectionAlignment = HorizontalAlignment.Left; break;
                case "AlignCenter": box.SelectionAlignment = HorizontalAlignment.Center; break;
                case "AlignRight": box.SelectionAlignment = HorizontalAlignment.Right; break;
                case "Bullet": box.SelectionBullet = !box.SelectionBullet; break;
                case "Indent": box.SelectionIndent += 30; break;
                case "Outdent": box.SelectionIndent = Math.Max(0, box.SelectionIndent - 30); break;
                case "Cut": box.Cut(); break;
                case "Copy": box.Copy(); break;
                case "Paste": box.Paste(); break;
                case "Undo": box.Undo(); break;
                case "Redo": box.Redo(); break;
                case "Upper": box.SelectedText = box.SelectedText.ToUpper(CultureInfo.CurrentCulture); break;
                case "Lower": box.SelectedText = box.SelectedText.ToLower(CultureInfo.CurrentCulture); break;
                case "Capitalize": box.SelectedText = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(box.SelectedText.ToLower(CultureInfo.CurrentCulture)); break;
                case "ToggleCase": box.SelectedText = new string(box.SelectedText.Select(c => char.IsUpper(c) ? char.ToLower(c, CultureInfo.CurrentCulture) : char.ToUpper(c, CultureInfo.CurrentCulture)).ToArray()); break;
                case "ClearFormatting":
                    box.SelectionFont = box.Font;
                    box.SelectionColor = box.ForeColor;
                    box.SelectionBackColor = box.BackColor;
                    box.SelectionCharOffset = 0;
                    box.SelectionBullet = false;
                    break;
                case "FontDialog":
                    using (var dlg = new FontDialog { Font = font, ShowColor = true, Color = box.SelectionColor })
                    {
                        if (dlg.ShowDialog(box) != DialogResult.OK) break;
                        box.SelectionFont = dlg.Font;
                        box.SelectionColor = dlg.Color;
                    }
                    break;
                case "Find":
                // Both open a small form of this stub rather than the DevExpress Find and Replace
                // dialog, which offers search options such as matching case; here the search
                // passes RichTextBoxFinds.None, so matching ignores case and does not require
                // whole words.
                case "Replace":
                    Find(box, command == "Replace");
                    break;
            }
        }

        /// <summary>Asks for a text (and its replacement) and finds the next occurrence after the caret.</summary>
        private static void Find(RichEditControl box, bool replace)
        {
            using (var form = new Form { Text = replace ? "Replace" : "Find", FormBorderStyle = FormBorderStyle.FixedDialog, MinimizeBox = false, MaximizeBox = false, ClientSize = new Size(320, replace ? 110 : 80), StartPosition = FormStartPosition.CenterParent })
            {
                var what = new TextBox { Left = 10, Top = 10, Width = 300, Text = box.SelectedText };
                var with = new TextBox { Left = 10, Top = 40, Width = 300, Visible = replace };
                var ok = new Button { Text = replace ? "Replace All" : "Find Next", DialogResult = DialogResult.OK, Left = 150, Top = replace ? 75 : 45, Width = 160 };
                form.Controls.AddRange(new Control[] { what, with, ok });
                form.AcceptButton = ok;
                if (form.ShowDialog(box) != DialogResult.OK || what.Text.Length == 0) return;
                // Replace changes every match at once without asking. It scans from the start of
                // the text and resumes just past each inserted replacement, so the new text is not
                // searched again. The DevExpress dialog also lets the user replace one match at a
                // time.
                if (replace)
                {
                    int at = 0;
                    while ((at = box.Find(what.Text, at, RichTextBoxFinds.None)) >= 0)
                    {
                        box.SelectedText = with.Text;
                        at += with.Text.Length;
                    }
                    return;
                }
                int start = Math.Min(box.TextLength, box.SelectionStart + box.SelectionLength);
                if (box.Find(what.Text, start, RichTextBoxFinds.None) < 0)
                    box.Find(what.Text, 0, RichTextBoxFinds.None);
            }
        }
    }
}
