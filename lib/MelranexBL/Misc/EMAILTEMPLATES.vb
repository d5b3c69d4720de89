''' <summary>An e-mail template (ET_EMAILTEMPLATE_MASTER): subject and HTML body with index
''' placeholders that the caller fills in.</summary>
Public Class EMAILTEMPLATES
    Implements IDisposable

    Public Property SUBJECT As String = ""
    Public Property MESSAGE As String = ""

    ''' <summary>Loads the template with this ID; False when there is none.</summary>
    Public Function GetEmailTemplateDetails(ByVal ID As String) As Boolean
        Dim dt As DataTable = BLData.Table("SELECT SUBJECT, MESSAGE FROM ET_EMAILTEMPLATE_MASTER WHERE ID=@ID", "@ID", ID)
        If dt.Rows.Count = 0 Then Return False
        SUBJECT = Str(dt.Rows(0), "SUBJECT")
        MESSAGE = Str(dt.Rows(0), "MESSAGE")
        Return True
    End Function

    Public Sub DeleteEmailTemplate(ByVal ID As String)
        BLData.Execute("DELETE FROM ET_EMAILTEMPLATE_MASTER WHERE ID=@ID", "@ID", ID)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
