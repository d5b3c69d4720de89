// Stand-in for the DevExpress WinForms suite (not served by any registry): PictureEdit.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>An image editor: a real PictureBox. EditValue is an Image (or image bytes with PictureStoreMode ByteArray); Image follows it.</summary>
    public class PictureEdit : BaseEdit
    {
        readonly PictureBox box = new PictureBox();

        public PictureEdit()
        {
            SetInnerControl(box);
            box.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPictureEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemPictureEdit Properties => (RepositoryItemPictureEdit)base.Properties;
        public override string EditorTypeName => "PictureEdit";

        public Image Image
        {
            get => RepositoryItemPictureEdit.ToImage(EditValue);
            set => EditValue = Properties.PictureStoreMode == PictureStoreMode.ByteArray ? (object)RepositoryItemPictureEdit.ToBytes(value) : value;
        }

        public override string Text { get => ""; set { } }

        /// <summary>Asks for an image file and shows it.</summary>
        public void LoadImage()
        {
            using (var dlg = new OpenFileDialog { Filter = "Images|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.tif;*.tiff|All files|*.*" })
                if (dlg.ShowDialog(FindForm()) == DialogResult.OK) Image = new Bitmap(Image.FromFile(dlg.FileName));
        }

        protected internal override void OnPropertiesChanged()
        {
            ApplySizeMode();
            box.BorderStyle = Properties.BorderStyle == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.Fixed3D;
            base.OnPropertiesChanged();
        }

        private void ApplySizeMode()
        {
            switch (Properties.SizeMode)
            {
                // StretchHorizontal and StretchVertical fill both the width and the height here,
                // just as Stretch does; in DevExpress each of them stretches the picture in its
                // one direction only and keeps the other size.
                case PictureSizeMode.Stretch: case PictureSizeMode.StretchHorizontal: case PictureSizeMode.StretchVertical: box.SizeMode = PictureBoxSizeMode.StretchImage; break;
                case PictureSizeMode.Zoom: box.SizeMode = PictureBoxSizeMode.Zoom; break;
                case PictureSizeMode.Squeeze:
                    var img = box.Image;
                    box.SizeMode = img != null && (img.Width > box.ClientSize.Width || img.Height > box.ClientSize.Height) ? PictureBoxSizeMode.Zoom : PictureBoxSizeMode.CenterImage;
                    break;
                default: box.SizeMode = PictureBoxSizeMode.Normal; break;
            }
        }

        // A squeezed picture is zoomed only when it is larger than the box, so the mode follows the image.
        protected override void UpdateInnerControl()
        {
            box.Image = RepositoryItemPictureEdit.ToImage(EditValue);
            if (Properties.SizeMode == PictureSizeMode.Squeeze) ApplySizeMode();
        }

        protected override void ApplyAppearance()
        {
            base.ApplyAppearance();
            var a = Properties.Appearance;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) box.BackColor = a.BackColor;
        }
    }
}
