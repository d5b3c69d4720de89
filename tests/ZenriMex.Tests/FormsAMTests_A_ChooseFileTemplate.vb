Imports System.IO
Imports Xunit

' frmChooseFileTemplate as the main window's New > From Template and Manage Templates open it:
' Open writes the focused template's file into the user's temporary folder under its own name and
' closes with Yes (the caller opens tempPath); in the manager, Delete (answered Yes) takes the
' template out (DELETEFILETEMPLATE).
Public Class FormsAMTests_A_ChooseFileTemplate

    Private Shared Function NewTemplate(ByVal strName As String, ByVal strFile As String, ByVal strContent As String) As String
        Dim strTemplate As String = "FT" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
        Exec("INSERT INTO FILETEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, OWNERID, VISIBILITY) VALUES (@T, @N, 'UR0001', 1)", "T", strTemplate, "N", strName)
        Exec("INSERT INTO FILETEMPLATEDETAILS (TEMPLATEID, FILENAME, DESCRIPTION, FILECONTENT) VALUES (@T, @F, '', @C)", "T", strTemplate, "F", strFile, "C", Text.Encoding.ASCII.GetBytes(strContent))
        Return strTemplate
    End Function

    ''' <summary>Focuses the template in the control's list and presses one of its buttons.</summary>
    Private Shared Sub Press(ByVal frm As ZenriMex.frmChooseFileTemplate, ByVal strTemplate As String, ByVal strButton As String)
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             all.Add(c)
                                             For Each child As Control In c.Controls : walk(child) : Next
                                         End Sub
        walk(frm.Controls.Find("FileTemplatesCtrl1", True)(0))
        Dim gd As DevExpress.XtraGrid.GridControl = all.OfType(Of DevExpress.XtraGrid.GridControl).First
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = CType(gd.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        gv.FocusedRowHandle = gv.LocateByValue("TEMPLATEID", strTemplate)
        all.OfType(Of DevExpress.XtraEditors.SimpleButton).First(Function(b) b.Text = strButton).PerformClick()
    End Sub

    <Fact>
    Public Sub OpenWritesTheTemplatesFileForTheCaller()
        Start()
        MainWindow()
        Dim strTemplate As String = NewTemplate(Unique("Memo"), "memo.txt", "To whom it may concern")
        Using frm As New ZenriMex.frmChooseFileTemplate(False)
            frm.Show()
            Press(frm, strTemplate, "Open")
            Assert.Equal(DialogResult.Yes, frm.DialogResult)
            Assert.Equal("To whom it may concern", File.ReadAllText(frm.tempPath))
            Assert.StartsWith("memo", Path.GetFileName(frm.tempPath))
            File.Delete(frm.tempPath)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteTakesTheTemplateOut()
        Start()
        MainWindow()
        Dim strTemplate As String = NewTemplate(Unique("Invoice"), "invoice.txt", "Invoice")
        Answers.Enqueue(DialogResult.Yes)
        Using frm As New ZenriMex.frmChooseFileTemplate(True)
            frm.Show()
            Press(frm, strTemplate, "Delete")
        End Using
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM FILETEMPLATEMASTER WHERE TEMPLATEID = @T", "T", strTemplate))
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM FILETEMPLATEDETAILS WHERE TEMPLATEID = @T", "T", strTemplate))
    End Sub
End Class
