// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemGridLookUpEdit.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemGridLookUpEdit : RepositoryItemGridLookUpEditBase
    {
    }
}
