// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemGridLookUpEdit.
namespace DevExpress.XtraEditors.Repository
{
    /// <summary>The settings of a lookup editor whose drop-down shows its rows in a grid.</summary>
    public class RepositoryItemGridLookUpEdit : RepositoryItemLookUpEditBase
    {
        public override string EditorTypeName => "GridLookUpEdit";
    }
}
