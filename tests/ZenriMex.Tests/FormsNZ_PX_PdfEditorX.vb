Imports Xunit

' The full PDF editor frmPDFEditor_X: the grid's PDF opened from the main window's
' Advanced Edit (checked out into the user's check-out folder), its stamp put on the first page, then
' the editor closed, which checks it in (the check-in dialog, a new version chosen): the document
' becomes version 2 whose content is the stamped PDF, and the content replaced is kept as version 1;
' its Check in command does the same and the client runs on; its Convert to Word writes the PDF's
' pages into a new folder under the check-out folder (its <product folder>).
Public Class FormsNZ_PX_PdfEditorX
    ''' <summary>The text of page intPage of a stored PDF holds strText.</summary>
    Private Shared Function PageHolds(ByVal data() As Byte, ByVal intPage As Integer, ByVal strText As String) As Boolean
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".pdf")
        IO.File.WriteAllBytes(strFile, data)
        Try
            Using viewer As New GdPicture.GdViewer
                viewer.DisplayFromFile(strFile)
                Dim l, t, w, h As Single
                Return viewer.PdfSearchText(intPage, strText, 1, False, l, t, w, h)
            End Using
        Finally
            IO.File.Delete(strFile)
        End Try
    End Function

    <Fact>
    Public Sub ConvertToWordOnTheEditorsToolBarWritesBothPages()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim strOut As String = CStr(ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckOutPath, Nothing)).TrimEnd("\"c)
        Dim before As String() = If(IO.Directory.Exists(strOut), IO.Directory.GetDirectories(strOut, "*", IO.SearchOption.AllDirectories), New String() {})
        Try
            Dim original() As Byte = Nothing
            FormsNZ_Pdf_PdfEditor.SelectedPdf(frm, "convert", original)
            ' the icons of the editor's commands lie beside the program, as its install leaves them (here the test runner)
            For Each strIcon As String In IO.Directory.GetFiles(IO.Path.GetDirectoryName(GetType(ZenriMex.frmMain).Assembly.Location), "*32*.png")
                If Not IO.File.Exists(IO.Path.Combine(Application.StartupPath, IO.Path.GetFileName(strIcon))) Then IO.File.Copy(strIcon, IO.Path.Combine(Application.StartupPath, IO.Path.GetFileName(strIcon)))
            Next
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.tbtnsubAdvanceEdit.PerformClick()
            Dim editor As ZenriMex.frmPDFEditor_X = Application.OpenForms.OfType(Of ZenriMex.frmPDFEditor_X).Single
            Try
                Dim tools As ToolStrip = editor.pdfctrl.Controls.OfType(Of ToolStrip).First(Function(t) Not TypeOf t Is StatusStrip)
                ' Save As drops down the editor's copy commands; Convert to Word is clicked where it is drawn
                Assert.Contains("Save Copy To Melranex", tools.Items.OfType(Of ToolStripSplitButton).Single(Function(i) i.Text = "Save As").DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                Dim entry As ToolStripItem = tools.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Convert to Word")
                Dim shown As ToolStrip = tools
                If entry.Placement = ToolStripItemPlacement.Overflow Then
                    tools.OverflowButton.ShowDropDown() ' (the bar's chevron)
                    shown = tools.OverflowButton.DropDown
                End If
                shown.GetItemAt(entry.Bounds.X + entry.Bounds.Width \ 2, entry.Bounds.Y + entry.Bounds.Height \ 2).PerformClick()
            Finally
                editor.Dispose()
            End Try
            Dim strDocx As String = IO.Directory.GetDirectories(strOut, "*", IO.SearchOption.AllDirectories).Except(before).SelectMany(Function(d) IO.Directory.GetFiles(d, "*.docx")).Single
            Using zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(strDocx)
                Assert.Equal({"alpha", "bravo"}, Xml.Linq.XDocument.Load(zip.GetEntry("word/document.xml").Open()).Descendants().Where(Function(x) x.Name.LocalName = "t").Select(Function(x) x.Value))
            End Using
        Finally
            For Each strDir As String In If(IO.Directory.Exists(strOut), IO.Directory.GetDirectories(strOut, "*", IO.SearchOption.AllDirectories).Except(before).Where(Function(d) IO.Directory.GetFiles(d, "*.docx").Any).ToList, Enumerable.Empty(Of String))
                IO.Directory.Delete(strDir, True)
            Next
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingTheEditorChecksThePdfInAsVersionTwo()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim original() As Byte = Nothing
            Dim strId As String = FormsNZ_Pdf_PdfEditor.SelectedPdf(frm, "edit", original)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.tbtnsubAdvanceEdit.PerformClick()
            Dim editor As ZenriMex.frmPDFEditor_X = Application.OpenForms.OfType(Of ZenriMex.frmPDFEditor_X).Single
            Try
                Assert.Equal("1|UR0001", Scalar("SELECT CHECKOUTFLG || '|' || CHECKOUTBY FROM CONTAINER WHERE FILEID = @I", "I", strId))
                editor.Button1.PerformClick()
                ' Closing the editor checks the document in: the check-in dialog, a new version chosen.
                OnDialog("frmCheckin_new") = Sub(f)
                                                 Dim dlg As ZenriMex.frmCheckin_new = CType(f, ZenriMex.frmCheckin_new)
                                                 dlg.chkNewVersion.Checked = True
                                                 dlg.btnOk.PerformClick()
                                             End Sub
                editor.Close()
                Assert.True(editor.IsDisposed)
            Finally
                If Not editor.IsDisposed Then editor.Dispose()
            End Try
            Assert.Equal("0|2", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Dim stored() As Byte = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = '" & strId & "'", False), Byte())
            Assert.NotEqual(original, stored)
            Assert.True(PageHolds(stored, 1, "Gallatra"))
            Assert.False(PageHolds(original, 1, "Gallatra"))
            ' The content replaced is kept as version 1.
            Assert.Equal(original, CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = '" & strId & "V0001'", False), Byte()))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub CheckInOnTheEditorsToolBarMakesANewVersionAndTheClientRunsOn()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim original() As Byte = Nothing
            Dim strId As String = FormsNZ_Pdf_PdfEditor.SelectedPdf(frm, "checkin", original)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.tbtnsubAdvanceEdit.PerformClick()
            Dim editor As ZenriMex.frmPDFEditor_X = Application.OpenForms.OfType(Of ZenriMex.frmPDFEditor_X).Single
            Try
                editor.Button1.PerformClick()
                OnDialog("frmCheckin_new") = Sub(f)
                                                 CType(f, ZenriMex.frmCheckin_new).chkNewVersion.Checked = True
                                                 CType(f, ZenriMex.frmCheckin_new).btnOk.PerformClick()
                                             End Sub
                ' Check in, clicked where the editor's tool bar draws it
                Dim tools As ToolStrip = editor.pdfctrl.Controls.OfType(Of ToolStrip).First(Function(t) Not TypeOf t Is StatusStrip)
                Dim entry As ToolStripItem = tools.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Check in")
                tools.GetItemAt(entry.Bounds.X + entry.Bounds.Width \ 2, entry.Bounds.Y + entry.Bounds.Height \ 2).PerformClick()
                Assert.True(editor.IsDisposed)
            Finally
                If Not editor.IsDisposed Then editor.Dispose()
            End Try
            Assert.Equal("0|2", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.True(PageHolds(CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = '" & strId & "'", False), Byte()), 1, "Gallatra"))
            Assert.False(frm.IsDisposed)
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
