Imports System.Windows.Forms
Imports Xunit

' The PDF-XChange viewer FrmPDFViewer_new opened by the main window's View on a PDF.
Public Class FormsNZ_PE_PdfEdits

    <Fact>
    Public Sub ViewOfAPdfOpensItInThePdfViewer()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim lockSetting As Object = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Lockpdffilessaved
        Dim panelSetting As Object = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.VIEWER_PANEL
        Dim oldLock As Object = DVCommon.ModMain.objUserDefaults.GetTagCodeValue(lockSetting)
        Dim oldPanels As Object = DVCommon.ModMain.objUserDefaults.GetTagCodeValue(panelSetting)
        Try
            ' PDFs open in the client's viewer; its side panels as a new user starts with them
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
                ' the profile pane closed: closing keeps the panels for the next view
                viewer.cmdCloseProfile.PerformClick()
            Finally
                viewer.Close()
                If Not viewer.IsDisposed Then viewer.Dispose()
            End Try
            Assert.Equal("0,False,True,True", CStr(DVCommon.ModMain.objUserDefaults.GetTagCodeValue(panelSetting)))
        Finally
            ' (a setting the user never had reads as False; an empty one would not read as a Boolean)
            DVCommon.ModMain.objUserDefaults.SetTagCodeValue(lockSetting, If(oldLock, False))
            DVCommon.ModMain.objUserDefaults.SetTagCodeValue(panelSetting, oldPanels)
            CloseMain(frm)
        End Try
    End Sub
End Class
