// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemImageComboBox.
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemImageComboBox : RepositoryItemComboBox
    {
        object smallImages, largeImages;
        HorzAlignment glyphAlignment;

        protected override ComboBoxItemCollection CreateItemCollection() => new ImageComboBoxItemCollection();
        public override string EditorTypeName => "ImageComboBoxEdit";
        public new ImageComboBoxItemCollection Items => (ImageComboBoxItemCollection)base.Items;
        /// <summary>An ImageList or ImageCollection the items' ImageIndex points into.</summary>
        public object SmallImages { get => smallImages; set { smallImages = value; OnPropertiesChanged(); } }
        public object LargeImages { get => largeImages; set { largeImages = value; OnPropertiesChanged(); } }
        public HorzAlignment GlyphAlignment { get => glyphAlignment; set { glyphAlignment = value; OnPropertiesChanged(); } }

        public override string GetDisplayText(FormatInfo format, object editValue)
        {
            var item = Items.GetItem(editValue);
            return item != null ? item.Description : base.GetDisplayText(format, editValue);
        }
    }
}
