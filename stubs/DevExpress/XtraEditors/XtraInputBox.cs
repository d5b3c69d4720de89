// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraInputBox.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>A one-line input dialog: returns the text typed, or null when it is cancelled.</summary>
    public static class XtraInputBox
    {
        public static string Show(string prompt, string title, string defaultResponse)
        {
            using (var form = new Form { Text = title ?? "", FormBorderStyle = FormBorderStyle.FixedDialog, MinimizeBox = false, MaximizeBox = false, StartPosition = FormStartPosition.CenterParent, ClientSize = new Size(360, 110) })
            {
                var label = new Label { Text = prompt ?? "", Location = new Point(10, 10), Size = new Size(340, 20) };
                var box = new TextBox { Name = "Input", Text = defaultResponse ?? "", Location = new Point(10, 34), Size = new Size(340, 22) };
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(194, 72), Size = new Size(75, 26) };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(275, 72), Size = new Size(75, 26) };
                form.Controls.AddRange(new Control[] { label, box, ok, cancel });
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                return form.ShowDialog() == DialogResult.OK ? box.Text : null;
            }
        }
    }
}
