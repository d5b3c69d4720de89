Imports System.Windows.Forms
Imports Xunit

' What the PDF editors change reaches the vault (J-018-N18): the full editor frmPDFEditor_X opened on the
' grid's PDF by Advanced Edit (checked out into a temporary check-out folder), its stamp put on the first
' page, then closed and checked in as a new version: the new version's content is the stamped PDF. And
' the PDF-XChange viewer FrmPDFViewer_new (J-018-N21) opened by the main window's View on a PDF.
Public Class FormsNZ_PE_PdfEdits
    Private Shared ReadOnly Setting As Object = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH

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
    Public Sub StampedPdfCheckedInOnCloseIsTheNewVersionsContent()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim oldSetting As Object = DVCommon.ModMain.objUserDefaults.GetTagCodeValue(Setting)
        Try
            Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "nzpe", Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
            DVCommon.ModMain.objUserDefaults.SetTagCodeValue(Setting, strFolder)
            Dim original() As Byte = Nothing
            Dim strId As String = FormsNZ_Pdf_PdfEditor.SelectedPdf(frm, "stamp", original)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.tbtnsubAdvanceEdit.PerformClick()
            Dim editor As ZenriMex.frmPDFEditor_X = Application.OpenForms.OfType(Of ZenriMex.frmPDFEditor_X).Single
            Try
                editor.Button1.PerformClick()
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
            Assert.Equal(original, CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = '" & strId & "V0001'", False), Byte()))
        Finally
            DVCommon.ModMain.objUserDefaults.SetTagCodeValue(Setting, oldSetting)
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ViewOfAPdfOpensItInThePdfViewer()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim lockSetting As Object = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Lockpdffilessaved
        Dim panelSetting As Object = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.VIEWER_PANEL
        Dim oldLock As Object = DVCommon.ModMain.objUserDefaults.GetTagCodeValue(lockSetting)
        Dim oldPanels As Object = DVCommon.ModMain.objUserDefaults.GetTagCodeValue(panelSetting)
        Try
            ' PDFs open in the client's viewer; the viewer's side panels: shown, profile, notes and description on
            DVCommon.ModMain.objUserDefaults.SetTagCodeValue(lockSetting, True)
            DVCommon.ModMain.objUserDefaults.SetTagCodeValue(panelSetting, "0,True,True,True")
            Dim original() As Byte = Nothing
            Dim strId As String = FormsNZ_Pdf_PdfEditor.SelectedPdf(frm, "view", original)
            frm.tbtnsubPDFView.PerformClick()
            Dim viewer As ZenriMex.FrmPDFViewer_new = Application.OpenForms.OfType(Of ZenriMex.FrmPDFViewer_new).Single
            Try
                Assert.NotNull(viewer.pdfctrl.Doc)
                ' the load ran to its end: the document's notes pane is this document's, its name shown
                Assert.Equal(strId, CStr(viewer.DocNotesWindow.FileFolderId).Trim)
                Assert.Equal(CStr(frm.gvActiveView.GetFocusedRowCellValue("NAME")), CStr(viewer.tbtnFilename.EditValue))
            Finally
                viewer.Close()
                If Not viewer.IsDisposed Then viewer.Dispose()
            End Try
        Finally
            ' (a setting the user never had reads as False; an empty one would not read as a Boolean)
            DVCommon.ModMain.objUserDefaults.SetTagCodeValue(lockSetting, If(oldLock, False))
            DVCommon.ModMain.objUserDefaults.SetTagCodeValue(panelSetting, oldPanels)
            CloseMain(frm)
        End Try
    End Sub
End Class
