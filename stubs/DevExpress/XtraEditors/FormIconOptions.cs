// Stand-in for the DevExpress WinForms suite (not served by any registry): FormIconOptions.
using System.Drawing;

namespace DevExpress.XtraEditors
{
    /// <summary>The icon settings of a form; an Icon set here becomes the real form's icon.</summary>
    public class FormIconOptions
    {
        readonly System.Windows.Forms.Form owner;
        Icon icon; Image image;
        internal FormIconOptions(System.Windows.Forms.Form owner) { this.owner = owner; }
        public Icon Icon { get => icon; set { icon = value; if (value != null) owner.Icon = value; } }
        public Image Image
        {
            get => image;
            set { image = value; if (value is Bitmap b) { try { owner.Icon = Icon.FromHandle(b.GetHicon()); } catch (System.Exception) { } } }
        }
        public object SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
        public bool ShowIcon { get => owner.ShowIcon; set => owner.ShowIcon = value; }
    }
}
