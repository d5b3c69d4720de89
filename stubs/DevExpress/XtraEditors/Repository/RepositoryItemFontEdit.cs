// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemFontEdit.
namespace DevExpress.XtraEditors.Repository
{
    /// <summary>Settings of a font-name editor (a combo box of the installed font families).</summary>
    public class RepositoryItemFontEdit : RepositoryItemComboBox
    {
        public RepositoryItemFontEdit()
        {
            foreach (var f in System.Drawing.FontFamily.Families) Items.Add(f.Name);
        }

        public override string EditorTypeName => "ComboBoxEdit";
    }
}
