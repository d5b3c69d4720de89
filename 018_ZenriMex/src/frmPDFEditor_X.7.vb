Imports System.IO
Imports DevExpress.XtraEditors
Imports MelranexBL.MelranexUserSettings

''' <summary>
''' Opening the PDF editor on a document (new, a local one, or a checked-out one of the
''' repository), and what it does with it at the end: write it back to the store, check it in or
''' undo the check-out; the buttons of the profile and description panes.
''' </summary>
Partial Public Class frmPDFEditor_X
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' strFilePath is the file edited (the checked-out copy in "EDIT" mode, the local file in
    ''' "OpenDoc", nothing for a "NEW" document), strIDPath the document's ID path in the
    ''' repository ("EDIT"), mode "NEW", "OpenDoc", "Compare" or "EDIT"; ms the document when it is
    ''' edited from memory; checkoutMode how an "EDIT" document goes back (EditInMelranex: written
    ''' straight into the store).
    ''' </summary>
    Public Sub New(ByVal strFilePath As String, ByVal strIDPath As String, ByVal mode As String, Optional ByVal ms As MemoryStream = Nothing, Optional ByVal checkoutMode As CheckoutMode = CheckoutMode.CheckoutLocation)
        MyBase.New()
        strfladrs = strFilePath
        strFullParentIDPath = strIDPath
        strmode = mode
        chmode = checkoutMode
        _FileMemorystream = If(ms, New MemoryStream)
        FileID = Path.GetFileName(If(strIDPath, ""))
        FileName = Path.GetFileName(If(strFilePath, ""))
        InitializeComponent()
        ' The editor's extensions and the ids of its bars and panes, which the commands the form adds use.
        uiInst = CType(pdfctrl.Inst.GetExtension("UIX"), PDFXEdit.IUIX_Inst)
        fsInst = CType(pdfctrl.Inst.GetExtension("AFS"), PDFXEdit.IAFS_Inst)
        auxInst = CType(pdfctrl.Inst.GetExtension("AUX"), PDFXEdit.IAUX_Inst)
        pxcInst = CType(pdfctrl.Inst.GetExtension("PXC"), PDFXEdit.IPXC_Inst)
        nIDS = PdfXChangeIDs(pdfctrl.Inst)
        AddHandler Me.Activated, AddressOf frmPDFEditor_X_Activated
        AddHandler Me.FormClosing, AddressOf frmPDFEditor_X_FormClosing
    End Sub

    Private Sub frmPDFEditor_X_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & If(FileName <> "", FileName, "PDF Editor")
            RegisterPdfEditorEvents()
            If _FileMemorystream IsNot Nothing AndAlso _FileMemorystream.Length > 0 Then
                _FileMemorystream.Position = 0
                pdfctrl.OpenDocFrom(New IStreamWrapper(_FileMemorystream))
            ElseIf Not String.IsNullOrEmpty(strfladrs) AndAlso File.Exists(strfladrs) Then
                pdfctrl.OpenDocFromPath(strfladrs)
            End If
            If PdfEditorCommandHandlerobj Is Nothing Then PdfEditorCommandHandlerobj = New PdfEditorCommandHandler
            ' the window the commands' handler acts on (its activation sets it too; a window shown without a window manager is not activated)
            frmobjpdfeditor = Me
            ' A checked-out document gets the check-in and undo commands; every document the
            ' import and the save-as commands.
            If strmode = "EDIT" Then
                CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.checkin", True), "checkin")
                CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.undocheckout", True), "undocheckout")
            Else
                CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.import", True), "import")
            End If
            CreateDropDownMenu()
            ' and the conversions to Word, Excel and PowerPoint and OCR (by the ids their commands are found by)
            CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.SavePDFasDoc", True), "savepdfasdoc")
            CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.SavePDFasXlsx", True), "savepdfasxlsx")
            CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.SavePDFasPptx", True), "savepdfaspptx")
            CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.OCRDocument", True), "OCRDocument")
            If strmode = "EDIT" AndAlso FileID <> "" Then
                Dim dtSec As DataTable = objDB.cmdDataTable("SELECT SECURITYID, OWNERID, NOTES, FILEDESC, FOLDERID FROM CONTAINER WHERE FILEID='" & Replace(FileID, "'", "''") & "'")
                If dtSec.Rows.Count > 0 Then
                    SEID = dtSec.Rows(0)("SECURITYID")
                    OWNERID = dtSec.Rows(0)("OWNERID")
                    ParentID = dtSec.Rows(0)("FOLDERID").ToString
                    DocNotesWindow.FileFolderId = FileID
                    DocNotesWindow.SecurityID = SEID
                    DocNotesWindow.OWNERID = OWNERID
                    DocNotesWindow.Notes = dtSec.Rows(0)("NOTES").ToString
                    MemoDesc.EditValue = dtSec.Rows(0)("FILEDESC").ToString
                End If
                ProfileProperties1.clear_lkpProfile(strUserId, connectionString)
                ProfileProperties1.GetLookupData(FileID, True)
                ProfileProperties1.AllowEdit = False
            Else
                Me.dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            PreviewSize = CStr(objUserDefaults.GetTagCodeValue(strUserId, UserSettings.UserProperty.PreviewWindowSize, ""))
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>Writes the document as it is now into the store (EditInMelranex mode).</summary>
    Private Sub SaveDocumentToDB(ByVal strFileID As String)
        Dim byt As Byte()
        Using fs As New MemoryStream
            pdfctrl.Doc.CoreDoc.WriteTo(New IStreamWrapper(fs), Nothing, 0)
            byt = fs.ToArray
        End Using
        objDB.storeProcedureNonQuery("AUTOSAVEDOCUMENT", New ArrayList From {"FID", "DOCUMENT", "HASCODEB"}, New ArrayList From {strFileID, byt, DVCommon.ModMain.GetHash(byt)})
    End Sub

    ''' <summary>
    ''' Checks in a document edited in the store: its stored content goes to the checked-out file
    ''' and that is checked in.
    ''' </summary>
    Private Sub CheckInDocument(ByVal strFileID As String)
        Dim ms As New MemoryStream
        If ReadFileStream(ms, strFileID, "0") Then
            If Not String.IsNullOrEmpty(strfladrs) Then
                Directory.CreateDirectory(Path.GetDirectoryName(strfladrs))
                File.WriteAllBytes(strfladrs, ms.ToArray)
            End If
        End If
        Checkin(True)
    End Sub

    ''' <summary>
    ''' Checks the edited document in (the check-in dialog: new version or overwrite, note). From
    ''' the editor's command (blnClosing False) the editor closes once it is checked in.
    ''' </summary>
    Public Sub Checkin(ByVal blnClosing As Boolean)
        Try
            If Not blnClosing AndAlso pdfctrl.Doc IsNot Nothing AndAlso pdfctrl.Doc.Modified AndAlso Not String.IsNullOrEmpty(strfladrs) Then
                pdfctrl.Doc.CoreDoc.WriteToFile(strfladrs, Nothing, 0)
            End If
            Dim frmCheckin As New frmCheckin_new(FileID, frmCheckin_new.OpenMode.Addins)
            If frmCheckin.ShowDialog(Me) = DialogResult.OK Then
                blnCheckIn = True
                If Not blnClosing Then Me.Close()
            End If
            frmCheckin.Dispose()
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' blnUndo True: gives the check-out of the document up (changes are lost) and closes the
    ''' editor. False: the document was just checked out to this editor, so its check-in and
    ''' undo commands are offered.
    ''' </summary>
    Public Sub UndoCheckout(ByVal blnUndo As Boolean)
        Try
            If Not blnUndo Then
                CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.checkin", True), "checkin")
                CreateMenuCommand(pdfctrl.Inst.Str2ID("cmd.undocheckout", True), "undocheckout")
                Exit Sub
            End If
            Dim dt As New DataTable
            dt.Columns.Add("ID")
            dt.Columns.Add("NAME")
            dt.Columns.Add("LINKTO")
            Dim dr As DataRow = dt.NewRow
            dr("ID") = FileID
            dr("NAME") = FileName
            dr("LINKTO") = FileID
            If New CLSCHECKINCHECKOUT(False, "", "").UNDOCHECKOUT(dr) Then
                blnCheckIn = True
                Me.Close()
            End If
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub cmdCloseProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCloseProfile.Click
        Try
            ProfileWindow.Visible = False
            If DocNotesWindow.Visible AndAlso Not grpDesc.Visible Then DocNotesWindow.Dock = DockStyle.Fill
            If Not DocNotesWindow.Visible AndAlso grpDesc.Visible Then grpDesc.Dock = DockStyle.Fill
            If DocNotesWindow.Visible AndAlso grpDesc.Visible Then
                DocNotesWindow.Dock = DockStyle.Bottom
                grpDesc.Dock = DockStyle.Fill
            End If
            If Not DocNotesWindow.Visible AndAlso Not grpDesc.Visible Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
            SplitterControl1.Visible = False
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub cmdEditProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditProfile.Click
        ProfileProperties1.Show_lkpProfile = True
        ProfileProperties1.AllowEdit = True
        btnSaveProfile.Visible = True
        btnCancel.Visible = True
    End Sub

    Private Sub btnSaveProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveProfile.Click
        Try
            If ProfileProperties1.save_Property(False) Then
                ProfileProperties1.AllowEdit = False
                ProfileProperties1.Show_lkpProfile = False
                btnCancel.Visible = False
                btnSaveProfile.Visible = False
                If ProfileProperties1.dtProp.Rows.Count > 0 Then
                    ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0)("PROFILENAME").ToString, "&", "&&")
                End If
            End If
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Try
            ProfileProperties1.Cancel_prop()
            ProfileProperties1.AllowEdit = False
            ProfileProperties1.Show_lkpProfile = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>The description is edited in place; the second click stores it.</summary>
    Private Sub cmdEditDesc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditDesc.Click
        Try
            If MemoDesc.Properties.ReadOnly Then
                MemoDesc.Properties.ReadOnly = False
                cmdEditDesc.ImageOptions.Image = My.Resources.SAVE
            Else
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEDESC=@DESC WHERE FILEID=@ID", New ArrayList From {"DESC", "ID"}, New ArrayList From {CStr(MemoDesc.EditValue), FileID}, Nothing, Nothing)
                MemoDesc.Properties.ReadOnly = True
                cmdEditDesc.ImageOptions.Image = My.Resources.editProfile
            End If
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

End Class
