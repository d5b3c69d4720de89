// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemColorPickEdit.
using System.Drawing;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemColorPickEdit : RepositoryItemColorEdit
    {
        public override string EditorTypeName => "ColorPickEdit";
        public Color AutomaticColor { get; set; } = Color.Black;
        public Color NullColor { get; set; } = Color.Empty;
    }
}
