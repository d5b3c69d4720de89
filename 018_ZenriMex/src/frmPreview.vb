' Shows one document in one of two viewer controls, picked by the file's extension, and answers
' the events those viewers raise. The constructor stores the file name, file id and optional
' search text; the Load handler reads them, so they must be set before the form loads. Export and
' print events from either viewer become audit entries. Email and save-to requests write the
' content into a folder under the user's profile location. The file then goes to the configured
' email path or to the add-file dialog.
Imports DVCommon

Public Class frmPreview

    Dim strItemName As String
    Dim strFileID As String
    Dim strSearchTxt As String
    ''' <summary>
    ''' searchTxt defaults to Nothing and is passed unchanged to whichever viewer loads the
    ''' document.
    ''' </summary>
    Public Sub New(fileName As String, FileId As String, Optional searchTxt As String = Nothing)
        InitializeComponent()
        strFileID = FileId
        strItemName = fileName
        strSearchTxt = searchTxt
    End Sub
    Private Sub frmPreview_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadApplicationIcon(Me)
        DvDocViewer.InitiateDocViewer()

        ' The comparison is case-insensitive: "Report.pdf" becomes "REPORT.PDF" and goes to the
        ' PDF viewer, while "notes.docx" goes to the document viewer. A Nothing file name would
        ' throw here.
        If strItemName.ToUpperInvariant().EndsWith(".PDF") Then
            DvPDFViewer1.ShowCaption = False
            DvPDFViewer1.ConnectionString = connectionString
            DvPDFViewer1.DocumentLoadType = DVDevPDFViewer.PDFViewer.DocLoadType.Connection
            ' In each branch the viewer not in use is hidden, so only one control is visible.
            DvDocViewer.Visible = False
            DvDocViewer.SetNoPreview(False)
            DvPDFViewer1.Visible = True
            DvPDFViewer1.LoadDocument(strFileID, strItemName, strSearchTxt, strUserId, False)
            ' Check-out is turned off in both branches, here through ShowDVCheckOutButton and
            ' below through DisableCheckOut, each set after the load call.
            DvPDFViewer1.ShowDVCheckOutButton = False
        Else
            DvDocViewer.ShowCaption = False
            DvDocViewer.ConnectionString = connectionString
            DvDocViewer.DocumentLoadType = DVCommon.ModMain.DocLoadType.Connection
            DvDocViewer.Visible = True
            DvPDFViewer1.Visible = False
            DvPDFViewer1.setnopreview(True)
            DvDocViewer.PreviewDocument(strFileID, strItemName, strSearchTxt, strUserId)
            DvDocViewer.DisableCheckOut = True
        End If
    End Sub

    Private Sub DvPDFViewer1_AuditEventChanged(e As DVDevPDFViewer.PDFViewer.AuditEventArg) Handles DvPDFViewer1.AuditEventChanged
        ' Only ExportAs and PrintEvent are recorded; other audit types pass through. Exceptions
        ' are logged and not rethrown to the viewer.
        Try
            If e.AuditType = DVDevPDFViewer.PDFViewer.AuditEvent.ExportAs Then
                ' The remark fills the resource template with the preview label and the location
                ' the document was exported to.
                AddEvent(e.FileId, AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportDocumentPreview, e.ExportLocation), AuditAccess.Access, 2)
            End If
            If e.AuditType = DVDevPDFViewer.PDFViewer.AuditEvent.PrintEvent Then
                AddEvent(e.FileId, AuditEvent.PrintPreview, "", AuditAccess.Access, 2)
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Location, ex)
        End Try
    End Sub

    Private Sub DvPDFViewer1_AttachAsEmailEventChanged(e As DVDevPDFViewer.PDFViewer.EmailAsAttachArg) Handles DvPDFViewer1.AttachAsEmailEventChanged
        Try
            ' "Docsvault" is joined by string concatenation, not Path.Combine. It only becomes a
            ' subfolder when the profile location ends with a separator: "C:\Users\a\" gives
            ' "C:\Users\a\Docsvault".
            Dim strRootfolder As String = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Profilelocation, Nothing) & "Docsvault"
            Dim filePath As String = System.IO.Path.Combine(strRootfolder, e.FileName)
            Dim strFilePaths As New List(Of String)
            If Not System.IO.Directory.Exists(strRootfolder) Then
                System.IO.Directory.CreateDirectory(strRootfolder)
            End If
            ' FileMode.Create replaces any earlier file of the same name in this folder, so
            ' repeated exports of one name keep only the latest content.
            Using fileStream As New IO.FileStream(filePath, IO.FileMode.Create, IO.FileAccess.Write)
                e.FileContent.CopyTo(fileStream)
            End Using
            strFilePaths.Add(filePath)

            ' A setting of 0 uses the signature-and-attachments call and 1 uses simple MAPI. Any
            ' other value sends nothing, though the file has already been written. A non-numeric
            ' setting makes CInt throw, which the Catch below logs.
            If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EmailClient, Nothing)) = 0 Then
                If objMain.CreateEmailWithSignatureAndAttachments("", "", strFilePaths) = False Then
                    Exit Sub
                End If
            ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EmailClient, Nothing)) = 1 Then
                objMain.SendMailUsingSimpleMapi(Nothing, Nothing, "", "", strFilePaths)
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Location, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the exported content to the same profile folder, then hands that single path to the
    ''' add-file dialog.
    ''' </summary>
    Private Sub DvPDFViewer1_SaveToDvEvent(e As DVDevPDFViewer.PDFViewer.SaveToDVArg) Handles DvPDFViewer1.SaveToDvEvent
        Try
            Dim strRootfolder As String = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Profilelocation, Nothing) & "Docsvault"
            Dim filePath As String = System.IO.Path.Combine(strRootfolder, e.Filename)
            If Not System.IO.Directory.Exists(strRootfolder) Then
                System.IO.Directory.CreateDirectory(strRootfolder)
            End If
            Using fileStream As New IO.FileStream(filePath, IO.FileMode.Create, IO.FileAccess.Write)
                e.FileContent.CopyTo(fileStream)
            End Using
            Dim files As New ArrayList
            files.Add(filePath)
            ' The dialog is opened as a drop-folder import with an empty second argument.
            Dim dvaddentry As New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")

            ' The file list is filled before the modal dialog is shown. Dispose follows because a
            ' form shown with ShowDialog is not disposed when it closes.
            dvaddentry.AddFileFolder(files, Nothing)
            dvaddentry.ShowDialog()
            dvaddentry.Dispose()
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Location, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the PDF viewer's email handler, using the document viewer's argument type.
    ''' </summary>
    Private Sub DvDocViewer_AttachAsEmailEventChanged(e As Global.dvDocViewer.dvDocViewer.EmailAsAttachArg) Handles DvDocViewer.AttachAsEmailEventChanged
        Try
            Dim strRootfolder As String = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Profilelocation, Nothing) & "Docsvault"
            Dim filePath As String = System.IO.Path.Combine(strRootfolder, e.FileName)
            Dim strFilePaths As New List(Of String)
            If Not System.IO.Directory.Exists(strRootfolder) Then
                System.IO.Directory.CreateDirectory(strRootfolder)
            End If
            Using fileStream As New IO.FileStream(filePath, IO.FileMode.Create, IO.FileAccess.Write)
                e.FileContent.CopyTo(fileStream)
            End Using
            strFilePaths.Add(filePath)

            If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EmailClient, Nothing)) = 0 Then
                If objMain.CreateEmailWithSignatureAndAttachments("", "", strFilePaths) = False Then
                    Exit Sub
                End If
            ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EmailClient, Nothing)) = 1 Then
                objMain.SendMailUsingSimpleMapi(Nothing, Nothing, "", "", strFilePaths)
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Location, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the PDF viewer's audit handler: export and print are recorded with the same events
    ''' and remarks.
    ''' </summary>
    Private Sub DvDocViewer_AuditEventChanged(e As Global.dvDocViewer.dvDocViewer.AuditEventArg) Handles DvDocViewer.AuditEventChanged
        Try
            If e.AuditType = Global.dvDocViewer.dvDocViewer.AuditEvent.ExportAs Then
                AddEvent(e.FileId, AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportDocumentPreview, e.ExportLocation), AuditAccess.Access, 2)
            End If
            If e.AuditType = Global.dvDocViewer.dvDocViewer.AuditEvent.PrintEvent Then
                AddEvent(e.FileId, AuditEvent.PrintPreview, "", AuditAccess.Access, 2)
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Location, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the PDF save handler, this one accepts either a ready file path or raw content.
    ''' </summary>
    Private Sub DvDocViewer_SaveToDvEventChanged(e As Global.dvDocViewer.dvDocViewer.SaveToDVArg) Handles DvDocViewer.SaveToDvEventChanged
        Try
            Dim strFilePath As String
            ' With no path but some content, the content is written to the profile folder first.
            ' With neither, the handler exits without showing any dialog.
            If String.IsNullOrEmpty(e.FilePath) Then
                If e.FileContent IsNot Nothing Then
                    Dim strRootfolder As String = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Profilelocation, Nothing) & "Docsvault"
                    strFilePath = System.IO.Path.Combine(strRootfolder, e.Filename)
                    If Not System.IO.Directory.Exists(strRootfolder) Then
                        System.IO.Directory.CreateDirectory(strRootfolder)
                    End If
                    Using fileStream As New IO.FileStream(strFilePath, IO.FileMode.Create, IO.FileAccess.Write)
                        e.FileContent.CopyTo(fileStream)
                    End Using
                Else
                    Exit Sub
                End If
            Else
                ' An existing path is passed to the dialog as is, without copying the file.
                strFilePath = e.FilePath
            End If
            ' The dialog takes an ArrayList, here holding just one path.
            Dim filenames As New ArrayList
            filenames.Add(strFilePath)
            Dim dvaddentry As New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")
            dvaddentry.AddFileFolder(filenames, Nothing)
            dvaddentry.ShowDialog()
            dvaddentry.Dispose()
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Location, ex)
        End Try
    End Sub
End Class
