// Stand-in for the DevExpress WinForms suite (not served by any registry): TextBoxMaskBox.
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>The real TextBox inside a text editor; its Parent is the editor.</summary>
    public class TextBoxMaskBox : TextBox
    {
        public TextBoxMaskBox() { BorderStyle = BorderStyle.Fixed3D; }
        public object EditValue { get => (Parent as BaseEdit)?.EditValue; set { if (Parent is BaseEdit e) e.EditValue = value; } }
        public BaseEdit OwnerEdit => Parent as BaseEdit;
    }
}
