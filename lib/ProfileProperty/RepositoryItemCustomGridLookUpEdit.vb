''' <summary>The grid lookup editor the profile search declares for its lookup and user/group values.</summary>
Public Class RepositoryItemCustomGridLookUpEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
End Class
