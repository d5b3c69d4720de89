Public Class frmSearchWaitForm
    Private objsrch As MelranexBL.Search

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Only this constructor sets objsrch, which the cancel button needs.
    ''' </summary>
    Public Sub New(ByRef objsearch As MelranexBL.Search)

        ' This call is required by the designer.
        InitializeComponent()
        objsrch = objsearch
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub btnCancelSearch_Click(sender As Object, e As EventArgs) Handles btnCancelSearch.Click
        ' Raise the stop flag before cancelling the search, then close this window.
        blnSearchThread = True
        objsrch.Cancel_clicked()
        Me.Close()


    End Sub
End Class
