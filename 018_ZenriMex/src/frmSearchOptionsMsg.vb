Imports DVCommon

''' <summary>
''' Confirms showing custom index properties (their names, comma-separated) as search-result
''' columns: OK keeps them, Cancel takes them off again.
''' </summary>
Public Class frmSearchOptionsMsg

    Public Sub New(ByVal strAttributes As String)
        InitializeComponent()
        lblMessage.Text = String.Format("The index properties {0} are shown as columns of the search results only for documents that have them. Keep them?", strAttributes)
    End Sub

    Private Sub frmSearchOptionsMsg_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        Me.Text = strDVTitleClient & " - " & Me.Text
    End Sub

End Class
