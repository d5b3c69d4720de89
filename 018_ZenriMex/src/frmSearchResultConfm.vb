Imports DVCommon

''' <summary>
''' Asked when a search finds more documents than are shown at once: show them all (OK), only
''' the first ones (Cancel), or go back and refine the search (Abort).
''' </summary>
Public Class frmSearchResultConfm

    Public Sub New(ByVal intFound As Integer)
        InitializeComponent()
        lblMessage.Text = String.Format("The search found {0} documents. Showing them all may take a while.", intFound)
    End Sub

    Private Sub frmSearchResultConfm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        Me.Text = strDVTitleClient & " - " & Me.Text
    End Sub

End Class
