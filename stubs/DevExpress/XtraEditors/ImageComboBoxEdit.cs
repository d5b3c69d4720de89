// Stand-in for the DevExpress WinForms suite (not served by any registry): ImageComboBoxEdit.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A drop-down list of ImageComboBoxItems drawn with their images; EditValue is the chosen item's Value.</summary>
    public class ImageComboBoxEdit : ComboBoxEdit
    {
        /// <summary>
        /// The drop-down draws every item with an image from Properties.SmallImages only. In
        /// DevExpress, LargeImages, when set, supplies the images shown in the drop-down list.
        /// </summary>
        public ImageComboBoxEdit()
        {
            Combo.DrawMode = DrawMode.OwnerDrawFixed;
            Combo.DrawItem += DrawComboItem;
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemImageComboBox();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemImageComboBox Properties => (RepositoryItemImageComboBox)base.Properties;
        public override string EditorTypeName => "ImageComboBoxEdit";

        public new ImageComboBoxItem SelectedItem
        {
            get => Combo.SelectedIndex >= 0 ? Properties.Items[Combo.SelectedIndex] : null;
            set => EditValue = value?.Value;
        }

        /// <summary>The value of the chosen item (the editor's value).</summary>
        public object Value { get => EditValue; set => EditValue = value; }

        protected override object ItemValue(object item) => item is ImageComboBoxItem i ? i.Value : item;

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (InnerControl is ComboBox cb && cb.DropDownStyle != ComboBoxStyle.DropDownList) cb.DropDownStyle = ComboBoxStyle.DropDownList;
        }

        void DrawComboItem(object sender, DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index < 0 || e.Index >= Properties.Items.Count) return;
            var item = Properties.Items[e.Index];
            int x = e.Bounds.X + 2;
            var img = ImageCollection.GetImageListImage(Properties.SmallImages, item.ImageIndex);
            if (img != null)
            {
                int h = e.Bounds.Height - 2;
                int w = img.Height > 0 ? img.Width * h / img.Height : h;
                e.Graphics.DrawImage(img, new Rectangle(x, e.Bounds.Y + 1, w, h));
                x += w + 3;
            }
            TextRenderer.DrawText(e.Graphics, item.Description ?? "", e.Font, new Rectangle(x, e.Bounds.Y, e.Bounds.Right - x, e.Bounds.Height),
                e.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            e.DrawFocusRectangle();
        }
    }
}
