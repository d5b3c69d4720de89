' Shows a check-in dialog and checks in the selected files or folders through CLSCHECKINCHECKOUT.
' The dialog collects the user's choices: new version, keep checkout, delete the local copy,
' include subfolders, notes, section, flag, workflow and who to notify. The constructor fixes an
' OpenMode, which decides whether the form is shown or submits itself during Load and which
' options are forced. Load finds the target object from StrFileid, the explorer grid or tree, or a
' scanned row, then fills the section, workflow and flag lookups and applies the user's defaults.
' btnOk_Click copies the controls into public fields and global flags, then calls Checkin. Checkin
' walks arrCheckInobj, checks existence, checkout state and rights, passes one DataRow per object
' to CHECKIN, and updates the main window's grid, tree and info panel through objMain.
Imports System.IO
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports MelranexBL.MelranexUserSettings
Imports MelranexBL
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' Callers construct the form with an ID and an OpenMode and may call SetChecinParameter or set
''' myScanRow before it loads, because Load and Checkin read those fields. When blnTaskin is True,
''' the caller reads the public CheckIn_* and bln* fields after the form closes instead of letting
''' it check anything in.
''' </summary>
Public Class frmCheckin_new
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' blnChekinDel, blnCheckout and blnSubFld follow the delete, keep-checkout and subfolder
    ''' boxes. btnOk_Click sets them again from the controls right before Checkin passes them to
    ''' SETCHECKINPARAMETER, so their values from the change handlers do not survive past that
    ''' point.
    ''' </summary>
    Public blnChekinDel As Boolean
    Public strVN As String
    Public blnCheckout As Boolean
    Public blnSubFld As Boolean
    ''' <summary>
    ''' The defaults of these four fields are the "leave as is" values. When Checkin finds "", "0",
    ''' 0 or "" here, it writes DBNull into the NOTES, SECTIONID, FLAGID or WFID column instead of a
    ''' value.
    ''' </summary>
    Public CheckIn_DocNotes As String = ""
    Public CheckIn_SectionID As String = "0"
    Public CheckIn_FlagID As Short = 0
    Public CheckIn_WFID As String = ""
    ''' <summary>
    ''' The notify flags come straight from the two notify boxes. The user list is the text from
    ''' dvAttachUser.GetItemList, or "" when notifying users is off, and "" becomes DBNull in the
    ''' row.
    ''' </summary>
    Public CheckIn_NotifyOwner As Boolean
    Public CheckIn_NotifyUser As Boolean
    Public CheckIn_NotifyUserList As String
    Private ParentID As String

    ''' <summary>
    ''' When True, Checkin takes its single object from myScanRow instead of from the explorer, and
    ''' Load reads the ID from that row.
    ''' </summary>
    Public blnScancheckin As Boolean
    ''' <summary>
    ''' Its items depend on the route. The grid route holds row handles that Checkin passes to
    ''' GetRowCellValue and GetDataRow. The add-in route holds IDs, or only StrFileid when the list
    ''' is empty. SetChecinParameter replaces this list with the caller's own instance.
    ''' </summary>
    Public arrCheckInobj As New ArrayList
    Public ext As String
    ''' <summary>
    ''' This row must already have the ID, NOTES, SECTIONID, FLAGID, WFID and NOTIFY* columns,
    ''' because Checkin writes into them and then passes the row itself to CHECKIN.
    ''' </summary>
    Public myScanRow As DataRow
    Public blnScankeepCheckout As Boolean

    Public strObjID As String
    ''' <summary>
    ''' Set to False when an object has neither the overwrite right nor the create-version right.
    ''' The final message check reads it and puts it back to True after showing the message.
    ''' </summary>
    Public blnCheckRights As Boolean = True
    Public blnKeepCheckout As Boolean
    ''' <summary>
    ''' False when the user has the create-version right but not the overwrite right and chose no
    ''' new version, so the object is skipped. After the loop it holds the result for the last
    ''' object that passed the checkout test.
    ''' </summary>
    Public blnCheckOWRights As Boolean = True
    Public blnShowMessage As Boolean
    Public blnFldCont As Boolean
    ''' <summary>
    ''' When True, btnOk_Click only collects values and closes with OK, and Checkin is not called
    ''' from this form.
    ''' </summary>
    Public blnTaskin As Boolean = False
    ''' <summary>
    ''' The object ID given to the constructor. The add-in and EditInMelranex routes, btnUndo_Click
    ''' and the rights checks in Load use it.
    ''' </summary>
    Public StrFileid As String = ""
    ''' <summary>
    ''' When False, Load ends by calling btnOk_Click itself, so the dialog submits without user
    ''' input. Append, Split and AddinsHideform set it False.
    ''' </summary>
    Dim Showform As Boolean = True
    ''' <summary>
    ''' When True, Load forces new version on, delete on, checkout off and subfolders off, and locks
    ''' those boxes. Only Append, Reorder and Split set it.
    ''' </summary>
    Private DisableOption As Boolean
    ''' <summary>
    ''' Held as a string: "1" for Addins and EditInMelranex, "2" for AddinsHideform, and anything
    ''' else for the explorer routes. Load and Checkin compare against these exact strings.
    ''' </summary>
    Public blnaddinCheckin As String

    ''' <summary>
    ''' Used only in the rights check that Load makes before it submits the form itself. The
    ''' constructor fills them from its optional arguments, which default to "".
    ''' </summary>
    Private strSecurityID As String
    Private strOwnerId As String

    ''' <summary>
    ''' The mode chosen in the constructor. Load and btnOk_Click branch on it.
    ''' </summary>
    Private mode As OpenMode
    Private blnEditInMelranex As Boolean = False
    ''' <summary>
    ''' Decides whether chkSaveAs is shown. Load sets it from CanConvertPDFWhileCheckIn for a single
    ''' file ID and False for folders, for multiple objects and for Append mode.
    ''' </summary>
    Private CanSaveAsPDF As Boolean

    ''' <summary>
    ''' Every member has a Case in the constructor. Load also checks Append, Split and
    ''' EditInMelranex, and btnOk_Click checks EditInMelranex.
    ''' </summary>
    Enum OpenMode
        'Default:
        Append = 0
        Reorder = 1
        Split = 2
        other = 3
        Addins = 4
        AddinsHideform = 5
        EditInMelranex = 6
    End Enum

    ''' <summary>
    ''' InitializeComponent must run first because the body sets properties on the designer's
    ''' controls. The constructor then derives Showform, DisableOption and blnaddinCheckin from the
    ''' mode. Addins, AddinsHideform and EditInMelranex leave DisableOption at False, so Load does
    ''' not force options for them, and EditInMelranex also keeps Showform at its default True.
    ''' </summary>
    Public Sub New(StrFlid As String, Optional ByVal mode As OpenMode = OpenMode.Append, Optional ByVal strSecid As String = "", Optional ByVal strOwnID As String = "")
        InitializeComponent()
        '-----Code to set properties of dvAttach control

        dvAttachUser.ConnectionString = connectionString
        ' The attachment control works against the same connection and user as the rest of the
        ' program. It starts in browse mode with delete and link buttons, and
        ' chkNotifyUser_CheckedChanged enables or disables it.
        dvAttachUser.UserID = strUserId
        dvAttachUser.AllowDelete = True
        dvAttachUser.ShowLinkButton = True
        dvAttachUser.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Browse
        ' In Split mode the form is made zero-sized and invisible before it loads, because Load
        ' will submit it without showing anything.
        If mode = OpenMode.Split Then
            Me.Width = 0
            Me.Height = 0
            Me.Visible = False

            Me.Update()
        End If

        StrFileid = StrFlid
        Me.mode = mode

        Select Case mode
            Case OpenMode.Append
                Showform = False
                DisableOption = True
            Case OpenMode.other
                DisableOption = False
            Case OpenMode.Reorder
                Showform = True
                DisableOption = True
            Case OpenMode.Split
                Me.Hide()
                Showform = False
                DisableOption = True
            ' The add-in modes only set the add-in marker and the visibility. Load later applies
            ' their own option rules on top of the user's defaults.
            Case OpenMode.Addins
                Showform = True
                blnaddinCheckin = "1"
            Case OpenMode.AddinsHideform
                Showform = False
                blnaddinCheckin = "2"
            ' EditInMelranex keeps the user's choices but never includes subfolders or deletes the
            ' local copy.
            Case OpenMode.EditInMelranex
                ChkSubFolders.Enabled = False
                chkDelete.Enabled = False

                blnEditInMelranex = True
                blnaddinCheckin = "1"
        End Select

        ' Both IDs stay "" unless the caller passed them. In that case the self-submit rights
        ' check in Load gets empty security and owner IDs.
        strSecurityID = strSecid
        strOwnerId = strOwnID
    End Sub

    ''' <summary>
    ''' Errors are logged and, when show_error is set, also shown. The form then stays open in
    ''' whatever state it reached, and a self-submitting mode does not reach btnOk_Click.
    ''' </summary>
    Private Sub frmCheckin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' With spell checking off, the checker is detached from the form and its context menu
            ' is removed from the version and notes boxes.
            If blnIsSpellCheckEnabled Then
                setSpellCheckProperties(SpellChecker1)
            Else
                SpellChecker1.ParentContainer = Nothing
                SpellChecker1.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                SpellChecker1.SetShowSpellCheckMenu(tbxVersion, False)
                SpellChecker1.SetShowSpellCheckMenu(txtNotes, False)
            End If

            Me.Text = strDVTitleClient & " - " & Me.Text
            If ShowWorkFlow = False Then
                lblWF.Visible = False
                lkupWF.Visible = False
            End If
            ' EditInMelranex always works on StrFileid and skips the selection, forced-option and
            ' self-confirm logic below.
            If mode = OpenMode.EditInMelranex Then
                ' PDF saving is offered only if CanConvertPDFWhileCheckIn accepts the stored file
                ' name. The same name is shown in the option label.
                Dim Fname As String = objDB.cmdExecuteScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID='" & Replace(StrFileid, "'", "''") & "'")

                CanSaveAsPDF = CanConvertPDFWhileCheckIn(Fname)
                lblOption.Text = My.Resources.frmCheckIn_grpoptionsText2 & " " & Fname

                FillSection(StrFileid)
                FillWF(StrFileid)
                FillFlag(StrFileid)

                ' SetOption is not called on this route, so only the new-version and keep-checkout
                ' defaults apply. The delete and subfolder boxes keep their designer values and
                ' stay disabled by the constructor.
                If objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.NewVersionSelect) Then
                    chkNewVersion.Checked = True
                    tbxVersion.Enabled = True
                    tbxVersion.Properties.ReadOnly = False
                    pnlOverwrite.Visible = False
                Else
                    chkNewVersion.Checked = False
                    tbxVersion.Enabled = False
                    tbxVersion.Properties.ReadOnly = True
                    pnlOverwrite.Visible = True
                End If
                chkCheckout.Checked = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.KeepCheckoutSelect)

                ' Without the CREATEVERSION right on StrFileid, new version is unchecked and
                ' locked. The handler then clears blnCreateVersion and shows the overwrite panel.
                If FileFolderRight(StrFileid, MainModule.RIGHT.CREATEVERSION) = True Then
                    chkNewVersion.Enabled = True
                Else
                    chkNewVersion.Checked = False
                    chkNewVersion.Enabled = False
                End If
                chkSaveAs.Visible = CanSaveAsPDF
                btnOk.Focus()
            Else
                ' tempFileId is the single object whose name, section, workflow and flag are
                ' shown. It stays "" when several grid or tree objects are selected.
                Dim tempFileId As String = ""

                If StrFileid <> "" Then
                    tempFileId = io.Path.GetFileName(StrFileid)
                ElseIf blnScancheckin = False Then
                    ' A single grid row gives its LINKTO value when that is not empty, otherwise
                    ' the text after the last "\" in PATH. For example, PATH "root\docs\FL12"
                    ' gives "FL12".
                    If arrCheckInobj.Count = 1 Then
                        If (blnClickOnGrid) Then
                            If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(0), objMain.gvActiveView.Columns("LINKTO")).ToString.Length > 0 Then
                                tempFileId = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(0), objMain.gvActiveView.Columns("LINKTO")).ToString
                            Else
                                tempFileId = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(0), objMain.gvActiveView.Columns("PATH")).ToString
                                tempFileId = tempFileId.ToString.Substring(tempFileId.LastIndexOf("\") + 1)
                            End If
                        Else
                            ' A tree selection takes the focused node's PATH and keeps only the
                            ' text after the last "\".
                            tempFileId = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("PATH")).ToString
                            tempFileId = tempFileId.ToString.Substring(tempFileId.LastIndexOf("\") + 1)
                        End If
                    End If
                Else
                    ' A scan check-in uses the file-name part of the scanned row's ID.
                    tempFileId = io.Path.GetFileName(myScanRow("ID"))
                End If
                ' The ID prefix chooses the label. "FL" shows the file name from CONTAINER, "FD"
                ' shows the folder name from FOLDERSTRUCTURE, and any other value (including "")
                ' shows a generic text. Append mode always shows its own text and never offers PDF
                ' saving.
                If mode <> OpenMode.Append Then
                    Dim Fname As String = ""
                    If tempFileId.StartsWith("FL") Then
                        Fname = objDB.cmdExecuteScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID='" & Replace(tempFileId, "'", "''") & "'")
                        CanSaveAsPDF = CanConvertPDFWhileCheckIn(Fname)
                        lblOption.Text = My.Resources.frmCheckIn_grpoptionsText2 & " " & Fname
                    ElseIf tempFileId.StartsWith("FD") Then
                        Fname = objDB.cmdExecuteScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(tempFileId, "'", "''") & "'")
                        lblOption.Text = My.Resources.frmCheckIn_grpoptionsText3 & " " & Fname.ToString()
                        CanSaveAsPDF = False
                    Else
                        lblOption.Text = My.Resources.frmCheckIn_grpoptionsText4
                        CanSaveAsPDF = False
                    End If
                Else
                    lblOption.Text = My.Resources.frmCheckIn_grpoptionsText1
                    CanSaveAsPDF = False
                End If
                ' Section and workflow lists are filled only for exactly one object. With more,
                ' both lookups and PDF saving are turned off, which matches btnOk_Click sending
                ' "leave as is" values in that case.
                If arrCheckInobj.Count = 1 Then
                    FillSection(tempFileId)
                    FillWF(tempFileId)
                Else
                    lkupSection.Enabled = False
                    lkupWF.Enabled = False
                    CanSaveAsPDF = False
                    chkSaveAs.Visible = False
                End If
                ' FillFlag always runs because the flag list is needed even for multiple objects.
                ' It then selects 0, so btnOk_Click sends a changed flag only if the user picks
                ' one.
                FillFlag(tempFileId)
                ' The order here matters because later assignments win: user defaults first, then
                ' the forced options for DisableOption, then the add-in rules, then the silent
                ' new-version setting. Setting Checked fires the CheckedChanged handlers, so
                ' delete and keep checkout also clear each other along the way.
                SetOption()
                ' For Append, Reorder and Split, delete is checked before keep checkout is
                ' cleared. chkDelete_CheckedChanged has already unchecked keep checkout, so the
                ' final state is delete on, checkout off.
                If DisableOption = True Then
                    chkNewVersion.Checked = True
                    ChkSubFolders.Checked = False
                    chkDelete.Checked = True
                    chkCheckout.Checked = False
                    ChkSubFolders.Enabled = False
                    chkDelete.Enabled = False
                    chkCheckout.Enabled = False
                End If
                ' Marker "1" only turns subfolders off and locks them. Marker "2" (hidden add-in)
                ' forces overwrite, delete and no checkout but leaves the boxes enabled, since
                ' that form submits itself.
                If blnaddinCheckin = "1" Then
                    ChkSubFolders.Checked = False
                    ChkSubFolders.Enabled = False
                ElseIf blnaddinCheckin = "2" Then
                    chkNewVersion.Checked = False
                    ChkSubFolders.Checked = False
                    chkDelete.Checked = True
                    chkCheckout.Checked = False
                End If
                ' The global blnnewver_silently forces a new version and locks the box, even over
                ' the add-in "2" rule above.
                If blnnewver_silently Then
                    chkNewVersion.Checked = True
                    chkNewVersion.Enabled = False
                End If
                btnOk.Focus()
                ' For self-submitting modes, new version is set from the CREATEVERSION right,
                ' checked with the stored security and owner IDs. Split and Append then always
                ' overwrite. For example, Append with the right first checks new version, then the
                ' next block clears it and blnCreateVersion, so the final check-in overwrites.
                If Showform = False Then
                    If FileFolderRight(strSecurityID, strOwnerId, MainModule.RIGHT.CREATEVERSION, StrFileid) = True Then
                        chkNewVersion.Checked = True
                        pnlOverwrite.Visible = False
                    Else
                        chkNewVersion.Checked = False
                        pnlOverwrite.Visible = True
                    End If
                    If mode = OpenMode.Split Or mode = OpenMode.Append Then
                        chkNewVersion.Checked = False
                        blnCreateVersion = False
                        tbxVersion.Text = ""
                        tbxVersion.Enabled = False
                        tbxVersion.Properties.ReadOnly = True
                    End If
                    ' btnOk_Click runs inside Load with Nothing arguments. It performs the
                    ' check-in and closes the form before the form is ever shown.
                    btnOk_Click(Nothing, Nothing)
                Else
                    ' A visible form checks CREATEVERSION on StrFileid. Without that right it also
                    ' disables the notes box, and the new-version box is unchecked and locked.
                    If FileFolderRight(StrFileid, MainModule.RIGHT.CREATEVERSION) = True Then
                        chkNewVersion.Enabled = True
                    Else
                        chkNewVersion.Checked = False
                        chkNewVersion.Enabled = False
                        txtNotes.Enabled = False
                    End If
                    ' Undo checkout is offered only when the single object is a file ID.
                    ' btnUndo_Click itself works on StrFileid.
                    btnUndo.Visible = tempFileId.StartsWith("FL")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the flag combo from FLAGMASTER, sorted by name case-insensitively. Each item uses
    ''' FLGNAME as text, FLAGID as value and FLAGIMAGEID as an index into objMain.ImgFlag. Errors
    ''' are only logged.
    ''' </summary>
    Public Sub FillFlag(ByVal FileID As String)
        Dim dt As DataTable
        Dim FlagID As String
        Try
            'Show FLAG in Combo...............................
            cmbIcon.Properties.Items.Clear()
            cmbIcon.Properties.SmallImages = objMain.ImgFlag

            dt = objDB.cmdDataTable("SELECT FLAGID,FLAGIMAGEID,FLGNAME FROM FLAGMASTER ORDER BY UPPER(FLGNAME)")
            ' A blank first item with value -1 and no image lets the user pick "no flag". Picking
            ' it gives a value different from any stored flag, so btnOk_Click sends -1.
            cmbIcon.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", CType(-1, Object), -1)})
            For intI As Integer = 0 To dt.Rows.Count - 1
                cmbIcon.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(dt.Rows(intI)("FLGNAME"), dt.Rows(intI)("FLAGID"), dt.Rows(intI)("FLAGIMAGEID"))})
            Next intI
            dt.Dispose()
            'MODIFY FLAG Selection In Combo...................
            If arrCheckInobj.Count = 1 Then
                If FileID.StartsWith("FL") Then
                    FlagID = objDB.cmdExecuteScalar("SELECT FLAGID FROM CONTAINER WHERE FILEID='" & Replace(FileID, "'", "''") & "'")
                ElseIf FileID.StartsWith("FD") Then
                    FlagID = objDB.cmdExecuteScalar("SELECT FLAGID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(FileID, "'", "''") & "'")
                End If
            Else
                FlagID = "0"
            End If

            ' Tag keeps the starting value. btnOk_Click compares Value with it, and sends 0
            ' ("leave as is") when the two are equal.
            cmbIcon.Value = Convert.ToInt32(FlagID)
            cmbIcon.Tag = Convert.ToInt32(FlagID)

        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the workflow lookup with the workflows that GetAvailableWorkflow returns for the
    ''' object's profile and the current user, then selects the running workflow if there is one.
    ''' Errors are only logged, which leaves the lookup partly filled.
    ''' </summary>
    Private Sub FillWF(ByVal FileID As String)
        Dim Profid As String
        Dim WFID As String
        Dim dr As DataRow
        Try
            If FileID.StartsWith("FL") Then
                Profid = objDB.cmdExecuteScalar("SELECT PROFID FROM CONTAINER WHERE FILEID='" & Replace(FileID, "'", "''") & "'")
            ElseIf FileID.StartsWith("FD") Then
                Profid = objDB.cmdExecuteScalar("SELECT PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(FileID, "'", "''") & "'")
            End If
            ' The profile ID comes from CONTAINER for "FL" IDs and from FOLDERSTRUCTURE for "FD"
            ' IDs.
            Dim dtWF As DataTable = New MelranexWorkflow.Workflow().GetAvailableWorkflow(Profid, strUserId)
            ' A blank row goes in at position 0 with empty text in its first two columns, so the
            ' user can choose no workflow. The lookup binds to WFID and WFNAME by name.
            dr = dtWF.NewRow()
            dr(0) = ""
            dr(1) = ""
            dtWF.Rows.InsertAt(dr, 0)

            lkupWF.Properties.DataSource = dtWF
            lkupWF.Properties.PopulateColumns()
            lkupWF.Properties.Columns.Add(New LookUpColumnInfo("WFID"))
            lkupWF.Properties.Columns.Add(New LookUpColumnInfo("WFNAME"))
            lkupWF.Properties.DisplayMember = "WFNAME"
            lkupWF.Properties.ValueMember = "WFID"

            lkupWF.Properties.Columns("WFID").Visible = False
            lkupWF.Properties.ShowHeader = False
            dtWF.Dispose()


            ' Any ID that does not start with "FL" is looked up in FOLDERSTRUCTURE for its
            ' workflow instance.
            If FileID.StartsWith("FL") Then
                WFID = objDB.cmdExecuteScalar("SELECT WFINSTANCEID FROM CONTAINER WHERE FILEID='" & Replace(FileID, "'", "''") & "'")
            Else
                WFID = objDB.cmdExecuteScalar("SELECT WFINSTANCEID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(FileID, "'", "''") & "'")
            End If

            ' A WFINSTANCEID of "-1" means no running instance: the blank entry is selected and
            ' the lookup stays editable. Otherwise the instance's WFID is selected and the lookup
            ' is disabled, so a running workflow cannot be swapped here.
            If WFID = "-1" Then
                lkupWF.EditValue = ""
            Else
                lkupWF.EditValue = objDB.cmdExecuteScalar("SELECT WFID FROM WFINSTANCEMASTER WHERE INSTANCEID=" & WFID & "")
                lkupWF.Enabled = False
            End If
            ' Tag holds the starting value. btnOk_Click sends "" ("leave as is") when EditValue
            ' still equals it.
            lkupWF.Tag = lkupWF.EditValue
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the sections the object can be put in and selects its current section. For a folder,
    ''' the query looks for SECTYPE 0 sections on the folder's FOLDERHEADER. For a file, it looks
    ''' for SECTYPE 0 sections on the file's folder. When none are found, it falls back to SECTYPE 1
    ''' sections one level higher (the header's header, or the folder's header).
    ''' </summary>
    Public Sub FillSection(ByVal FileID As String)
        Dim dr As DataRow
        Dim dt As DataTable
        Dim sectionId As String
        Try
            lkupSection.Properties.Columns.Clear()

            If (FileID.StartsWith("FL")) Then
                sectionId = objDB.cmdExecuteScalar("SELECT SECTIONID FROM CONTAINER WHERE FILEID='" & Replace(FileID, "'", "''") & "'")
            ElseIf (FileID.StartsWith("FD")) Then
                sectionId = objDB.cmdExecuteScalar("SELECT SECTIONID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(FileID, "'", "''") & "'")
            End If

            ' For example, a folder FD5 whose header has no SECTYPE 0 sections gets the SECTYPE 1
            ' sections of the header's own FOLDERHEADER.
            If (FileID.StartsWith("FD")) Then
                dt = objDB.cmdDataTable("SELECT SECTIONNAME,SECTIONID,DEFAULTSECTION FROM SECTION WHERE FOLDERID = (SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID  = '" & Replace(FileID, "'", "''") & "') AND SECTYPE = 0 ")

                If (dt.Rows.Count = 0) Then
                    dt = objDB.cmdDataTable("SELECT SECTIONNAME,SECTIONID,DEFAULTSECTION FROM SECTION WHERE FOLDERID = (SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID  = (SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID  = '" & Replace(FileID, "'", "''") & "')) AND SECTYPE = 1 ")
                End If
            Else
                dt = objDB.cmdDataTable("SELECT SECTIONNAME, SECTIONID,DEFAULTSECTION FROM SECTION WHERE FOLDERID = (SELECT FOLDERID FROM CONTAINER WHERE FILEID ='" & Replace(FileID, "'", "''") & "') AND SECTYPE = 0 ")

                If (dt.Rows.Count = 0) Then
                    dt = objDB.cmdDataTable("SELECT SECTIONNAME, SECTIONID,DEFAULTSECTION FROM SECTION WHERE FOLDERID = (SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID =(SELECT FOLDERID FROM CONTAINER WHERE FILEID ='" & Replace(FileID, "'", "''") & "')) AND SECTYPE = 1 ")
                End If
            End If
            ' A blank row (name "", ID "", DEFAULTSECTION 0) is added at the top so the user can
            ' choose no section. The lookup columns are then built by position, so the query's
            ' column order (name, ID, default) must stay as it is.
            dr = dt.NewRow
            dr(0) = ""
            dr(1) = ""
            dr(2) = 0
            dt.Rows.InsertAt(dr, 0)

            lkupSection.Properties.DataSource = dt

            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(dt.Columns.Item(0).ToString))
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(dt.Columns.Item(1).ToString))
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(dt.Columns.Item(2).ToString))

            lkupSection.Properties.DisplayMember = dt.Columns.Item(0).ToString
            lkupSection.Properties.ValueMember = dt.Columns.Item(1).ToString
            lkupSection.Properties.Columns(0).Caption = My.Resources.Section_Cap_Name
            lkupSection.Properties.Columns(1).Caption = My.Resources.Section_Cap_ID
            lkupSection.Properties.Columns(2).Caption = My.Resources.Default_Text

            ' Only the name column stays visible. The ID is the value member and the default flag
            ' is kept but hidden.
            lkupSection.Properties.Columns(dt.Columns.Item(1).ToString).Visible = False
            lkupSection.Properties.Columns(dt.Columns.Item(2).ToString).Visible = False

            ' The drop-down shows every row, the blank one included, so the height grows with the
            ' number of sections.
            lkupSection.Properties.DropDownRows = dt.Rows.Count
            ' EditValue and Tag both get the trimmed current SECTIONID. If the user does not
            ' change it, btnOk_Click sends "0" and SECTIONID becomes DBNull in the check-in row.
            lkupSection.EditValue = sectionId.ToString.Trim()
            lkupSection.Tag = sectionId.ToString.Trim()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the user's stored defaults to the option boxes. Load calls it before any forced mode
    ''' rules, so those rules override these values.
    ''' </summary>
    Private Sub SetOption()
        Try
            ChkSubFolders.Checked = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.IncludeSubFoldersCheckin)
            If objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.NewVersionSelect) Then
                chkNewVersion.Checked = True
                tbxVersion.Enabled = True
                tbxVersion.Properties.ReadOnly = False
                pnlOverwrite.Visible = False
            Else
                chkNewVersion.Checked = False
                tbxVersion.Enabled = False
                tbxVersion.Properties.ReadOnly = True
                pnlOverwrite.Visible = True
            End If
            ' Delete is set before keep checkout. If both defaults are True, setting chkCheckout
            ' fires its handler, which unchecks delete, so keep checkout wins.
            chkDelete.Checked = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.DeleteSelect)
            chkCheckout.Checked = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.KeepCheckoutSelect)
            ' The PDF box is shown according to what Load decided from the file name.
            ' chkNewVersion_CheckedChanged applies the same rule again.
            chkSaveAs.Visible = CanSaveAsPDF
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the final control values into fields and globals, then runs Checkin unless blnTaskin
    ''' is set. It closes with OK on success and with Cancel when Checkin returns False. Load also
    ''' calls it with Nothing arguments for self-submitting modes.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' blnCreateVersion and strVersionNote are globals that Checkin and CLSCHECKINCHECKOUT
            ' read. The note is the trimmed version text, and it is "" for an overwrite.
            blnEnterPress = True
            If chkNewVersion.Checked = True Then
                blnCreateVersion = True
                strVersionNote = tbxVersion.Text.Trim
            Else
                strVersionNote = ""
                blnCreateVersion = False
            End If
            ' Notifying users needs at least one entry in dvAttachUser. Otherwise message A419 is
            ' shown and the method returns, leaving the form open and nothing checked in.
            If chkNotifyUser.Checked = True Then
                If dvAttachUser.ItemCount = 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A419"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            If chkDelete.Checked = True Then
                blnChekinDel = True
            Else
                blnChekinDel = False
            End If
            If chkCheckout.Checked = True Then
                blnCheckout = True
            Else
                blnCheckout = False
            End If
            If ChkSubFolders.Checked = True Then
                blnSubFld = True
            Else
                blnSubFld = False
            End If
            CheckIn_DocNotes = txtNotes.Text.Trim()
            CheckIn_NotifyOwner = chkNotifyOwner.Checked
            CheckIn_NotifyUser = chkNotifyUser.Checked
            If chkNotifyUser.Checked = True Then
                CheckIn_NotifyUserList = dvAttachUser.GetItemList()
            Else
                CheckIn_NotifyUserList = ""
            End If
            ' Tag and Value are Objects, so = compares them at run time. For example, a start flag
            ' of 4 that is still 4 sends 0, which becomes DBNull FLAGID. Picking 7 sends 7.
            If (cmbIcon.Tag = cmbIcon.Value) Then
                CheckIn_FlagID = 0
            Else
                CheckIn_FlagID = cmbIcon.Value
            End If

            ' Section and workflow changes apply only to a single object or to EditInMelranex. For
            ' a multi-selection, the "leave as is" values are always sent.
            If arrCheckInobj.Count = 1 Or mode = OpenMode.EditInMelranex Then
                ' For example, leaving the section at its start ID sends "0", and picking another
                ' section sends its SECTIONID. The workflow works the same way with "", so
                ' choosing the blank workflow row when a value was set sends "".
                If (lkupSection.Tag = lkupSection.EditValue) Then
                    CheckIn_SectionID = "0"
                Else
                    CheckIn_SectionID = lkupSection.EditValue
                End If

                If (lkupWF.Tag = lkupWF.EditValue) Then
                    CheckIn_WFID = ""
                Else
                    CheckIn_WFID = lkupWF.EditValue
                End If
            Else
                CheckIn_SectionID = "0"
                CheckIn_WFID = ""
            End If

            ' With blnTaskin set, nothing is checked in here. The form closes with OK and the
            ' caller uses the collected CheckIn_* and bln* values.
            If blnTaskin = False Then
                If objMain IsNot Nothing Then
                    ' The main window becomes the owner and is activated, then this form is hidden
                    ' while the wait dialog shows during the check-in.
                    Me.Owner = objMain
                    objMain.Activate()
                End If
                Me.Visible = False

                Dim wait As WaitDialogForm = New WaitDialogForm("", My.Resources.App_Checkin & ControlChars.NewLine & My.Resources.App_PleaseWait, New Size(250, 78))

                ' A False result from Checkin (including one that comes from an exception caught
                ' inside it) closes the form with Cancel. The wait dialog is disposed first on
                ' both paths.
                If Checkin() = False Then
                    wait.Dispose()
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Return
                End If
                ' An EditInMelranex check-in that releases the checkout also removes the file from
                ' CHECKOUTFILELIST. This happens only after Checkin has succeeded.
                If (blnEditInMelranex And chkCheckout.Checked = False) Then
                    objDB.cmdExecuteNonQuery("DELETE FROM CHECKOUTFILELIST WHERE FILEID='" & Replace(StrFileid, "'", "''") & "'")
                End If
                wait.Dispose()

            End If
            ' Reached after a successful check-in or in task mode. The caller sees OK through
            ' DialogResult.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Must be called before the form loads, because Load counts arrCheckInobj and reads
    ''' blnScancheckin.
    ''' </summary>
    Public Sub SetChecinParameter(ByVal blnScanCheck As Boolean, ByVal arrObj As ArrayList)
        Try
            blnScancheckin = blnScanCheck
            ' The form keeps the caller's ArrayList itself, not a copy. Items that Checkin adds
            ' (row handles, the add-in ID, the scan entry) therefore also show up in the caller's
            ' list.
            arrCheckInobj = arrObj
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks in every selected object and then refreshes the explorer. There are three routes:
    ''' add-in (including EditInMelranex), explorer tree or grid, and a scanned row in myScanRow.
    ''' Returns True on success. It returns False on the first failed CHECKIN call, on an add-in
    ''' rights problem, on a scan or overwrite rights problem, and on any exception.
    ''' </summary>
    Public Function Checkin() As Boolean
        Dim Name As String
        Dim SearchFilename As String

        Dim vSEID As String
        Dim vOWNERID As String
        Dim strSEID As String
        Dim strOWNERID As String
        Dim strPath As String
        Dim strIcon As String

        Dim intX As Short
        Try
            Name = ""
            ' SETCHECKINPARAMETER gets the global new-version flag and the three fields that
            ' btnOk_Click set, so btnOk_Click must run before this method. blnKeepCheckout saves
            ' the keep-checkout choice for the grid icon update and for blnScankeepCheckout at the
            ' end.
            Dim CheckinParam As New CLSCHECKINCHECKOUT(False, "", "")
            ' The global rights flag is reset to True at the start. The message checks read it and
            ' set it back to True after showing the message.
            blnGlbCheckRights = True
            CheckinParam.SETCHECKINPARAMETER(blnCreateVersion, blnChekinDel, blnCheckout, blnSubFld)
            blnKeepCheckout = blnCheckout

            vSEID = ""
            vOWNERID = ""
            strPath = ""
            strIcon = ""

            ' For a shared-space node the context comes from the focused grid row and not from the
            ' tree. The path is taken from the part of GetPath's "N" result before the first ">".
            ' An add-in's check-in runs without the main window: no tree or grid gives a context then.
            If objMain IsNot Nothing Then
            If objMain.trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                vSEID = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID")
                vOWNERID = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")
                strPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PATH")
                strPath = MainModule.GetPath(Path.GetFileName(strPath), "N").Split(">")(0)
                strIcon = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ICON")
            Else
                ' Outside a shared space, the SEID, OWNERID, PATH and ICONID come from the focused
                ' tree node. strIcon is used later for the node's new state image.
                vSEID = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("SEID"))
                vOWNERID = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("OWNERID"))
                strPath = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("PATH"))
                strIcon = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("ICONID"))
            End If
            End If
            '------------------------------------------------------------------------------------------------Addin checkin case
            If blnaddinCheckin = "1" Or blnaddinCheckin = "2" Then
                ' An empty list means the add-in's own StrFileid is the only object. The flag then
                ' makes every pass use StrFileid as Name.
                Dim isSelectedorDroppedFile As Boolean = False
                If arrCheckInobj.Count = 0 Then
                    arrCheckInobj.Add(StrFileid)
                    isSelectedorDroppedFile = True
                End If
                For intX = 0 To arrCheckInobj.Count - 1
                    If isSelectedorDroppedFile = True Then
                        Name = StrFileid
                    Else
                        ' On the tree route Name is the last "\" segment of the focused node's
                        ' path, not an item of arrCheckInobj. On the grid route it comes from the
                        ' row handle: LINKTO if it is not empty, otherwise the last segment of
                        ' PATH.
                        If Not blnClickOnGrid Then
                            Name = strPath
                            Name = Name.ToString.Substring(Name.LastIndexOf("\") + 1)
                        Else
                            If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("LINKTO")).ToString.Length > 0 Then
                                Name = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("LINKTO")).ToString
                            Else
                                Name = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("PATH")).ToString
                                Name = Name.ToString.Substring(Name.LastIndexOf("\") + 1)
                            End If
                        End If
                    End If
                    ' An empty Name skips the item without a message. An ID that does not exist
                    ' shows message A44, and an object that is not checked out is skipped
                    ' silently.
                    If Name <> "" Then
                        If IsFileFolderExist(Name.ToString) = True Then
                            If IsCheckOut(Name) = True Then
                                ' To go on, the object needs OVERWRITEANDDELETE or CREATEVERSION,
                                ' checked here with empty security and owner IDs. With only
                                ' CREATEVERSION, an overwrite check-in is refused. With
                                ' OVERWRITEANDDELETE, both overwrite and new version proceed.
                                If FileFolderRight("", "", MainModule.RIGHT.OVERWRITEANDDELETE, Name.ToString) = True OrElse FileFolderRight("", "", MainModule.RIGHT.CREATEVERSION, Name.ToString) = True Then
                                    If FileFolderRight("", "", MainModule.RIGHT.OVERWRITEANDDELETE, Name.ToString) = False And blnCreateVersion = False Then
                                        blnCheckOWRights = False
                                        blnShowMessage = True
                                    Else
                                        blnCheckOWRights = True
                                    End If
                                    If blnCheckOWRights = True Then
                                        Dim drCheckin As DataRow
                                        Dim dtb1 As New DataTable()
                                        dtb1.Columns.Add("ID")
                                        dtb1.Columns.Add("NAME")
                                        dtb1.Columns.Add("NOTES")
                                        dtb1.Columns.Add("SECTIONID")
                                        dtb1.Columns.Add("FLAGID")
                                        dtb1.Columns.Add("WFID")

                                        dtb1.Columns.Add("NOTIFYOWNER", Type.GetType("System.Boolean"))
                                        dtb1.Columns.Add("NOTIFYUSER", Type.GetType("System.Boolean"))
                                        dtb1.Columns.Add("NOTIFYUSERLIST", Type.GetType("System.String"))

                                        ' dtb1 only gives the row its schema. NewRow creates a
                                        ' detached row that is never added to the table, and that
                                        ' row alone is passed to CHECKIN.
                                        drCheckin = dtb1.NewRow()
                                        drCheckin("ID") = Name
                                        ' NAME is the second ">"-separated part of GetPath(Name,
                                        ' "N"). If the result has no ">", indexing arrp(1) throws
                                        ' and the outer handler makes Checkin return False.
                                        Dim arrp() As String = GetPath(Name, "N").Split(">")
                                        drCheckin("NAME") = arrp(1)

                                        If CheckIn_DocNotes = "" Then
                                            drCheckin("NOTES") = DBNull.Value
                                        Else
                                            drCheckin("NOTES") = CheckIn_DocNotes
                                        End If

                                        ' Each "leave as is" value becomes DBNull here: "" notes,
                                        ' "0" section, 0 flag, "" workflow and an empty notify
                                        ' list. Real values are copied as they are.
                                        If CheckIn_SectionID = "0" Then
                                            drCheckin("SECTIONID") = DBNull.Value
                                        Else
                                            drCheckin("SECTIONID") = CheckIn_SectionID
                                        End If
                                        If CheckIn_FlagID = 0 Then
                                            drCheckin("FLAGID") = DBNull.Value
                                        Else
                                            drCheckin("FLAGID") = CheckIn_FlagID
                                        End If
                                        If CheckIn_WFID = "" Then
                                            drCheckin("WFID") = DBNull.Value
                                        Else
                                            drCheckin("WFID") = CheckIn_WFID
                                        End If

                                        drCheckin("NOTIFYOWNER") = CheckIn_NotifyOwner
                                        drCheckin("NOTIFYUSER") = CheckIn_NotifyUser
                                        If CheckIn_NotifyUserList = "" Then
                                            drCheckin("NOTIFYUSERLIST") = DBNull.Value
                                        Else
                                            drCheckin("NOTIFYUSERLIST") = CheckIn_NotifyUserList
                                        End If
                                        ' The arguments are the row, the scan flag, -1 as the grid
                                        ' row handle (no grid row on this route), the edit-mode
                                        ' flag, and PDF or KeepOriginal from chkSaveAs. The first
                                        ' False returns False, and objects checked in earlier in
                                        ' the loop stay checked in.
                                        If CheckinParam.CHECKIN(drCheckin, blnScancheckin, -1, blnEditInMelranex, IIf(chkSaveAs.Checked = True, CLSCHECKINCHECKOUT.VersionSaveAs.PDF, CLSCHECKINCHECKOUT.VersionSaveAs.KeepOriginal)) = False Then
                                            Return False
                                        End If
                                    End If
                                Else
                                    ' Neither right: the object is skipped, and the check below
                                    ' shows message A174 and stops.
                                    blnCheckRights = False
                                End If
                            End If
                        Else
                            If Name <> "" Then XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                    ' On this route the rights check sits inside the loop. The first refused
                    ' object shows A174, resets both rights flags and returns False, so later
                    ' objects are not processed.
                    If blnCheckRights = False Or blnGlbCheckRights = False Or blnShowMessage = True Then
                        XtraMessageBox.Show(Message("A174"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        blnCheckRights = True
                        blnGlbCheckRights = True
                        Return False
                    End If
                Next
                ' The add-in route ends here and returns True without touching the explorer tree,
                ' the grid or the temp folders below.
                Return True
            End If
            If blnScancheckin = False Then
                If blnClickOnGrid = False Then
                    Dim selectedFileFolder(0) As String
                    selectedFileFolder(0) = strPath
                    If Not (arrCheckInobj Is Nothing) Then
                        If Not (arrCheckInobj.Contains(selectedFileFolder(0).ToString)) Then
                            arrCheckInobj.Add(selectedFileFolder)
                        End If
                    Else
                        arrCheckInobj.Add(selectedFileFolder)
                    End If
                Else
                    ' The grid route adds every selected row handle that is not already listed, so
                    ' a row selected both by the caller and in the grid is checked in once.
                    Dim selectedRows() As Integer = objMain.gvActiveView.GetSelectedRows
                    If Not (arrCheckInobj Is Nothing) Then
                        Dim i As Short
                        For i = 0 To selectedRows.Count - 1
                            If Not (arrCheckInobj.Contains(selectedRows(i))) Then
                                arrCheckInobj.Add(selectedRows(i))
                            End If
                        Next
                    Else
                        arrCheckInobj.AddRange(selectedRows)
                    End If
                End If
            Else
                ' The scan route adds one entry, so the loop below has an item and visits
                ' myScanRow.
                Dim ScanID As String = "1"
                arrCheckInobj.Add(ScanID.ToCharArray)
            End If


            Try
                ' Each pass works out Name and the security and owner IDs for its route, then
                ' applies the same existence, checkout and rights tests before building the row.
                For intX = 0 To arrCheckInobj.Count - 1
                    If Not blnScancheckin Then
                        If blnClickOnGrid = False Then
                            ' The tree route uses the focused node's path and the SEID and OWNERID
                            ' taken from the tree or shared-space context.
                            Name = strPath
                            Name = Name.ToString.Substring(Name.LastIndexOf("\") + 1)
                            If vSEID.ToString IsNot Nothing Then
                                strSEID = vSEID
                                strOWNERID = vOWNERID
                            Else
                                strSEID = Nothing
                            End If
                        Else
                            If (objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("LINKTO")).ToString.Length > 0) Then
                                Name = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("LINKTO")).ToString
                            Else
                                Name = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("PATH")).ToString
                                Name = Name.ToString.Substring(Name.LastIndexOf("\") + 1)
                            End If
                            ' A grid row whose SEID is Nothing or DBNull sets strSEID to Nothing
                            ' for the rights calls. Otherwise both IDs come from that row.
                            If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("SEID")) IsNot Nothing AndAlso Not IsDBNull(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("SEID"))) Then
                                strSEID = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("SEID"))
                                strOWNERID = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("OWNERID"))
                            Else
                                strSEID = Nothing
                            End If
                        End If
                    Else
                        ''Scan Node
                        If CheckIn_DocNotes = "" Then
                            ' The scan row gets its notes, section, flag, workflow and notify
                            ' values here with the same DBNull rules, and its ID becomes Name.
                            myScanRow("NOTES") = DBNull.Value
                        Else
                            myScanRow("NOTES") = CheckIn_DocNotes
                        End If
                        If CheckIn_SectionID = "0" Then
                            myScanRow("SECTIONID") = DBNull.Value
                        Else
                            myScanRow("SECTIONID") = CheckIn_SectionID
                        End If

                        If CheckIn_FlagID = 0 Then
                            myScanRow("FLAGID") = DBNull.Value
                        Else
                            myScanRow("FLAGID") = CheckIn_FlagID
                        End If
                        If CheckIn_WFID = "" Then
                            myScanRow("WFID") = DBNull.Value
                        Else
                            myScanRow("WFID") = CheckIn_WFID
                        End If
                        myScanRow("NOTIFYOWNER") = CheckIn_NotifyOwner
                        myScanRow("NOTIFYUSER") = CheckIn_NotifyUser
                        If CheckIn_NotifyUserList = "" Then
                            myScanRow("NOTIFYUSERLIST") = DBNull.Value
                        Else
                            myScanRow("NOTIFYUSERLIST") = CheckIn_NotifyUserList
                        End If
                        Name = myScanRow("ID")
                    End If

                    If Name <> "" Then
                        If IsFileFolderExist(Name.ToString) = True Then
                            If IsCheckOut(Name) = True Then
                                ' Same rights rule as the add-in route, but now with the security
                                ' and owner IDs worked out for this object.
                                If FileFolderRight(strSEID, strOWNERID, MainModule.RIGHT.OVERWRITEANDDELETE, Name.ToString) = True OrElse FileFolderRight(strSEID, strOWNERID, MainModule.RIGHT.CREATEVERSION, Name.ToString) = True Then
                                    If FileFolderRight(strSEID, strOWNERID, MainModule.RIGHT.OVERWRITEANDDELETE, Name.ToString) = False AndAlso blnCreateVersion = False Then
                                        blnCheckOWRights = False
                                        blnShowMessage = True
                                    Else
                                        blnCheckOWRights = True
                                    End If

                                    If blnCheckOWRights = True Then
                                        Dim drCheckin As DataRow
                                        If blnScancheckin = False Then
                                            If blnClickOnGrid = False Then
                                                ' Tree route: the row carries the focused PATH and
                                                ' the context SEID and OWNERID (vSEID and vOWNERID,
                                                ' not strSEID), plus the shared option values.
                                                Dim dtb1 As New DataTable()
                                                dtb1.Columns.Add("ID")
                                                dtb1.Columns.Add("PATH")
                                                dtb1.Columns.Add("NAME")
                                                dtb1.Columns.Add("SEID")
                                                dtb1.Columns.Add("OWNERID")
                                                dtb1.Columns.Add("NOTES")
                                                dtb1.Columns.Add("SECTIONID")
                                                dtb1.Columns.Add("FLAGID")
                                                dtb1.Columns.Add("WFID")

                                                dtb1.Columns.Add("NOTIFYOWNER", Type.GetType("System.Boolean"))
                                                dtb1.Columns.Add("NOTIFYUSER", Type.GetType("System.Boolean"))
                                                dtb1.Columns.Add("NOTIFYUSERLIST", Type.GetType("System.String"))

                                                drCheckin = dtb1.NewRow()
                                                drCheckin("ID") = Name
                                                drCheckin("PATH") = strPath
                                                Dim arrp() As String = GetPath(Name, "N").Split(">")
                                                drCheckin("NAME") = arrp(1)
                                                drCheckin("SEID") = vSEID
                                                drCheckin("OWNERID") = vOWNERID

                                                If CheckIn_DocNotes = "" Then
                                                    drCheckin("NOTES") = DBNull.Value
                                                Else
                                                    drCheckin("NOTES") = CheckIn_DocNotes
                                                End If

                                                If CheckIn_SectionID = "0" Then
                                                    drCheckin("SECTIONID") = DBNull.Value
                                                Else
                                                    drCheckin("SECTIONID") = CheckIn_SectionID
                                                End If
                                                If CheckIn_FlagID = 0 Then
                                                    drCheckin("FLAGID") = DBNull.Value
                                                Else
                                                    drCheckin("FLAGID") = CheckIn_FlagID
                                                End If
                                                If CheckIn_WFID = "" Then
                                                    drCheckin("WFID") = DBNull.Value
                                                Else
                                                    drCheckin("WFID") = CheckIn_WFID
                                                End If

                                                drCheckin("NOTIFYOWNER") = CheckIn_NotifyOwner
                                                drCheckin("NOTIFYUSER") = CheckIn_NotifyUser
                                                If CheckIn_NotifyUserList = "" Then
                                                    drCheckin("NOTIFYUSERLIST") = DBNull.Value
                                                Else
                                                    drCheckin("NOTIFYUSERLIST") = CheckIn_NotifyUserList
                                                End If
                                                ' A failed check-in on the tree route returns False
                                                ' at once, before the node icon or the info panel
                                                ' change.
                                                If CheckinParam.CHECKIN(drCheckin, blnScancheckin, -1, blnEditInMelranex, IIf(chkSaveAs.Checked = True, CLSCHECKINCHECKOUT.VersionSaveAs.PDF, CLSCHECKINCHECKOUT.VersionSaveAs.KeepOriginal)) = False Then
                                                    Return False
                                                End If

                                                ' The focused node's state image becomes the icon
                                                ' index that GetIconIDX returns for strIcon with the
                                                ' "AUM" prefix.
                                                objMain.trvExplorer.FocusedNode.StateImageIndex = GetIconIDX("AUM" + strIcon)
                                                ' When the bottom panel is visible, the cached
                                                ' GENERAL table is removed so TabInformation
                                                ' rebuilds it. blnClickOnGrid is False in this
                                                ' branch, so TabInformation gets Name.
                                                If Not objMain.PnlBottom Is Nothing AndAlso objMain.PnlBottom.Visible = True Then
                                                    If (objMain.dsInfo.Tables.Contains("GENERAL")) Then objMain.dsInfo.Tables.Remove("GENERAL")
                                                    If blnClickOnGrid Then

                                                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")

                                                    Else
                                                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, Name)
                                                    End If
                                                End If

                                            Else
                                                'For grid
                                                Dim dtb1 As New DataTable()
                                                ' Grid route: ID, PATH, SEID and OWNERID are read
                                                ' from the grid's data row with ToString, so a
                                                ' DBNull SEID or OWNERID arrives as "".
                                                dtb1.Columns.Add("ID")
                                                dtb1.Columns.Add("PATH")
                                                dtb1.Columns.Add("NAME")
                                                dtb1.Columns.Add("SEID")
                                                dtb1.Columns.Add("OWNERID")
                                                dtb1.Columns.Add("NOTES")
                                                dtb1.Columns.Add("SECTIONID")
                                                dtb1.Columns.Add("FLAGID")
                                                dtb1.Columns.Add("WFID")

                                                dtb1.Columns.Add("NOTIFYOWNER", Type.GetType("System.Boolean"))
                                                dtb1.Columns.Add("NOTIFYUSER", Type.GetType("System.Boolean"))
                                                dtb1.Columns.Add("NOTIFYUSERLIST", Type.GetType("System.String"))

                                                drCheckin = dtb1.NewRow()
                                                drCheckin("ID") = objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ID").ToString
                                                drCheckin("PATH") = objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("PATH").ToString
                                                Dim arrp() As String = GetPath(objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ID").ToString, "N").Split(">")
                                                drCheckin("NAME") = arrp(1)
                                                drCheckin("SEID") = objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("SEID").ToString
                                                drCheckin("OWNERID") = objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("OWNERID").ToString

                                                If CheckIn_DocNotes = "" Then
                                                    drCheckin("NOTES") = DBNull.Value
                                                Else
                                                    drCheckin("NOTES") = CheckIn_DocNotes
                                                End If

                                                If CheckIn_SectionID = "0" Then
                                                    drCheckin("SECTIONID") = DBNull.Value
                                                Else
                                                    drCheckin("SECTIONID") = CheckIn_SectionID
                                                End If
                                                If CheckIn_FlagID = 0 Then
                                                    drCheckin("FLAGID") = DBNull.Value
                                                Else
                                                    drCheckin("FLAGID") = CheckIn_FlagID
                                                End If
                                                If CheckIn_WFID = "" Then
                                                    drCheckin("WFID") = DBNull.Value
                                                Else
                                                    drCheckin("WFID") = CheckIn_WFID
                                                End If

                                                drCheckin("NOTIFYOWNER") = CheckIn_NotifyOwner
                                                drCheckin("NOTIFYUSER") = CheckIn_NotifyUser
                                                If CheckIn_NotifyUserList = "" Then
                                                    drCheckin("NOTIFYUSERLIST") = DBNull.Value
                                                Else
                                                    drCheckin("NOTIFYUSERLIST") = CheckIn_NotifyUserList
                                                End If
                                                ' The grid row handle goes to CHECKIN. On False this
                                                ' route does not return: the grid update for that
                                                ' row is skipped and the loop continues.
                                                If CheckinParam.CHECKIN(drCheckin, blnScancheckin, arrCheckInobj(intX), blnEditInMelranex, IIf(chkSaveAs.Checked = True, CLSCHECKINCHECKOUT.VersionSaveAs.PDF, CLSCHECKINCHECKOUT.VersionSaveAs.KeepOriginal)) = True Then
                                                    ' When the global blnSignReqCheckin is set, the
                                                    ' first sign-request token for the file is
                                                    ' cancelled, unless the query returns "-1".
                                                    If blnSignReqCheckin Then
                                                        Dim tokenId As String = objDB.cmdExecuteScalar("SELECT TOP 1 TOKENID FROM SIGNREQUEST_FILEINFO WHERE FILEID='" & Replace(objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ID").ToString, "'", "''") & "'").ToString
                                                        If tokenId <> "-1" Then
                                                            Dim sqr As SignRequestMaster = New SignRequestMaster()
                                                            sqr.CancelRequest(tokenId, strUserId)
                                                            sqr.Dispose()
                                                        End If
                                                    End If
                                                    ' A two-character ID prefix of "FD" marks a folder,
                                                    ' which gets a simpler grid update than a file.
                                                    If objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ID").ToString.Substring(0, 2) = "FD" Then
                                                        ' The folder's new icon comes from IconArrayMain for
                                                        ' the current ICON value, with "Me" and "Others"
                                                        ' removed from that key, and then from GetIconIDX. A
                                                        ' tree node with the same PATH, if there is one,
                                                        ' gets the same state image.
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "ICON", GetIconIDX(IconArrayMain(objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ICON")).ToString.Replace("Me", "").Replace("Others", "")))
                                                        If Not objMain.trvExplorer.FindNodeByFieldValue("PATH", objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("PATH"))) Is Nothing Then
                                                            objMain.trvExplorer.FindNodeByFieldValue("PATH", objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("PATH"))).StateImageIndex = GetIconIDX(IconArrayMain(objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ICON")).ToString.Replace("Me", "").Replace("Others", ""))
                                                        End If
                                                        ' For folders, the checkout columns are always
                                                        ' cleared, whatever blnKeepCheckout says.
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "CHECK OUT", DBNull.Value)
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "OUT BY", "")
                                                        ' A page count of 0 from CHECKIN is shown as an
                                                        ' empty cell (DBNull).
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "PAGECOUNT", IIf(CheckinParam.INTPAGECOUNT = 0, DBNull.Value, CheckinParam.INTPAGECOUNT))
                                                        save_propval_column(objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ID").ToString)
                                                        If Not objMain.PnlBottom Is Nothing AndAlso objMain.PnlBottom.Visible = True Then
                                                            If (objMain.dsInfo.Tables.Contains("GENERAL")) Then objMain.dsInfo.Tables.Remove("GENERAL")
                                                            If blnClickOnGrid Then
                                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                                            Else
                                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ID").ToString)
                                                            End If
                                                        End If
                                                    Else
                                                        ' For files, property values are saved before any
                                                        ' grid cells change.
                                                        save_propval_column(objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ID").ToString)

                                                        ext = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), "NAME"))
                                                        Dim blnL As Boolean = False
                                                        ' For a shortcut, the icon uses the inner extension
                                                        ' and blnL is True. For example, "plan.docx.lnk"
                                                        ' gives ".docx".
                                                        If ext.ToUpper(Cl_En) = ".LNK" Then
                                                            ext = Path.GetExtension(Path.GetFileNameWithoutExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), "NAME")))
                                                            blnL = True
                                                        End If
                                                        ' Icon, thumbnail and checkout columns are reset
                                                        ' only when the checkout was released. A kept
                                                        ' checkout leaves them as they are.
                                                        If blnKeepCheckout = False Then
                                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "ICON", GetIconIDX(ext, Nothing, objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), "DOCTYPE"), blnL))
                                                            If TypeOf (objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), "THUMBNAIL")) Is Bitmap Then
                                                                objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "THUMBNAIL", getLargeIcon(Path.GetExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), "NAME"))))
                                                            End If
                                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "CHECK OUT", DBNull.Value)
                                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "OUT BY", "")
                                                        End If
                                                        ' Both dates use the server's time from
                                                        ' GetServerDateTime, not the local clock.
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "MODIFIED DATE", GetServerDateTime)
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "ACCESSED DATE", GetServerDateTime)
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "PAGECOUNT", IIf(CheckinParam.INTPAGECOUNT = 0, DBNull.Value, CheckinParam.INTPAGECOUNT))
                                                        ' The note and size are read back from CONTAINER
                                                        ' after the check-in. If several rows come back the
                                                        ' last one wins, and if none come back the size
                                                        ' stays 0.
                                                        Dim ds As DataSet = objDB.cmdDataset("SELECT VERSIONNOTE,FILESIZE FROM CONTAINER WHERE FILEID ='" & Replace(Convert.ToString(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), "ID")), "'", "''") & "'")
                                                        Dim strDisplaySize As String
                                                        Dim dispsize As Double
                                                        Dim versionnotes As String
                                                        For Each dr As DataRow In ds.Tables(0).Rows
                                                            dispsize = dr("FILESIZE")
                                                            versionnotes = Convert.ToString(dr("VERSIONNOTE"))
                                                        Next
                                                        ' The size is shown in KB, rounded by CInt, which
                                                        ' rounds halves to even. For example, 1536 bytes is
                                                        ' 1.5, shown as "2 KB". 300 bytes is 0.29, which
                                                        ' gives "0 KB" and is shown as "1 KB".
                                                        strDisplaySize = CInt(dispsize / 1024).ToString & " KB"

                                                        If (strDisplaySize = "0 KB") Then strDisplaySize = "1 KB"
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "VERSIONNOTES", versionnotes)
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "DISPLAY SIZE", strDisplaySize.ToString)
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "SIZE", dispsize.ToString)
                                                        Try

                                                            objMain.ShowDocumentViewer("")

                                                        Catch ex As Exception
                                                            WriteLogError(LogLocation.LogFile, ex)
                                                        End Try
                                                        ' The version cell is raised only for a new version,
                                                        ' and only on tabs whose tag does not start with "<"
                                                        ' or on the "<Search>" tab.
                                                        If blnCreateVersion = True And (Not objMain.tcmain.SelectedTabPage.Tag.ToString.StartsWith("<") Or objMain.tcmain.SelectedTabPage.Tag = "<Search>") Then
                                                            ' An empty or " " version counts as the first
                                                            ' version. It becomes 2, or 3 when the PDF copy was
                                                            ' saved too. A value of "4" becomes 5 through
                                                            ' Double.Parse.
                                                            If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("VERSION")).ToString = " " Or objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("VERSION")).ToString = "" Then
                                                                If chkSaveAs.Checked Then
                                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "VERSION", 3)
                                                                Else
                                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "VERSION", 2)
                                                                End If
                                                            Else
                                                                objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intX), "VERSION", Double.Parse((objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intX), objMain.gvActiveView.Columns("VERSION")).ToString)) + 1)
                                                            End If
                                                        Else
                                                            ' When no version cell is raised, EditHashTable gets
                                                            ' the directory part of the path segment before the
                                                            ' first ">" in GetPath(ID, "N").
                                                            EditHashTable(io.Path.GetDirectoryName(MainModule.GetPath(objMain.gvActiveView.GetDataRow(arrCheckInobj(intX))("ID"), "N").Split(">")(0)), True)
                                                        End If
                                                        ' The cached GENERAL and VERSION tables are dropped
                                                        ' so the info panel reloads them. blnClickOnGrid is
                                                        ' True in this branch, so TabInformation gets "".
                                                        If Not objMain.PnlBottom Is Nothing AndAlso objMain.PnlBottom.Visible = True Then
                                                            If (objMain.dsInfo.Tables.Contains("GENERAL")) Then objMain.dsInfo.Tables.Remove("GENERAL")
                                                            If (objMain.dsInfo.Tables.Contains("VERSION")) Then objMain.dsInfo.Tables.Remove("VERSION")
                                                            If blnClickOnGrid Then

                                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")

                                                            Else
                                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, objMain.gvActiveView.GetDataRow(arrCheckInobj(intX))("ID").ToString)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Else    ''''' Scan condition insert row in grid.
                                            ' The scan row is filled again with the same values,
                                            ' then passed to CHECKIN with -1 as the row handle. A
                                            ' False result returns False at once.
                                            If CheckIn_DocNotes = "" Then
                                                myScanRow("NOTES") = DBNull.Value
                                            Else
                                                myScanRow("NOTES") = CheckIn_DocNotes
                                            End If

                                            If CheckIn_SectionID = "0" Then
                                                myScanRow("SECTIONID") = DBNull.Value
                                            Else
                                                myScanRow("SECTIONID") = CheckIn_SectionID
                                            End If
                                            If CheckIn_FlagID = 0 Then
                                                myScanRow("FLAGID") = DBNull.Value
                                            Else
                                                myScanRow("FLAGID") = CheckIn_FlagID
                                            End If
                                            If CheckIn_WFID = "" Then
                                                myScanRow("WFID") = DBNull.Value
                                            Else
                                                myScanRow("WFID") = CheckIn_WFID
                                            End If
                                            myScanRow("NOTIFYOWNER") = CheckIn_NotifyOwner
                                            myScanRow("NOTIFYUSER") = CheckIn_NotifyUser
                                            If CheckIn_NotifyUserList = "" Then
                                                myScanRow("NOTIFYUSERLIST") = DBNull.Value
                                            Else
                                                myScanRow("NOTIFYUSERLIST") = CheckIn_NotifyUserList
                                            End If
                                            If CheckinParam.CHECKIN(myScanRow, blnScancheckin, -1, blnEditInMelranex, IIf(chkSaveAs.Checked = True, CLSCHECKINCHECKOUT.VersionSaveAs.PDF, CLSCHECKINCHECKOUT.VersionSaveAs.KeepOriginal)) = False Then
                                                Return False
                                            End If
                                        End If

                                        ' The local temp copy is removed from TempFolder\Melranex.
                                        ' Outside search, the folder name is the last segment of
                                        ' the tab tag. On the search tab it is the ID of each
                                        ' object.
                                        If Not objMain.tcmain.SelectedTabPage.Tag.ToString = "<Search>" Then
                                            SearchFilename = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.Tempfolder) & "\Melranex\" & Path.GetFileName(objMain.tcmain.SelectedTabPage.Tag.ToString)
                                            If System.IO.Directory.Exists(SearchFilename) Then
                                                DeleteFolder(SearchFilename)
                                            End If
                                        Else
                                            If blnScancheckin = True Then
                                                SearchFilename = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.Tempfolder) & "\Melranex\" & myScanRow("ID").ToString
                                                If System.IO.Directory.Exists(SearchFilename) Then
                                                    DeleteFolder(SearchFilename)
                                                End If
                                            Else
                                                SearchFilename = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.Tempfolder) & "\Melranex\" & objMain.gvActiveView.GetDataRow(arrCheckInobj(intX)).Item("ID").ToString
                                                If System.IO.Directory.Exists(SearchFilename) Then
                                                    DeleteFolder(SearchFilename)
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    blnCheckRights = False
                                End If
                            End If
                        Else
                            If Name <> "" Then XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Next

            Catch ex As Exception
                Throw ex
            End Try

            ' After the loop, any rights problem shows A174 once and resets both flags. Only a
            ' scan check-in or an overwrite refusal (from the last checked object) returns False.
            ' A missing-right case alone continues to the refresh and returns True.
            If blnCheckRights = False Or blnGlbCheckRights = False Or blnShowMessage = True Then
                XtraMessageBox.Show(Message("A174"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                blnCheckRights = True
                blnGlbCheckRights = True
                If blnScancheckin = True Or blnCheckOWRights = False Then
                    Return False
                End If
            End If

            ' Outside the search tab, EditHashTable is refreshed for the focused tree node. It
            ' uses the node's PATH when its tag starts with "DR", and the tag itself otherwise.
            If Not objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                If objMain.trvExplorer.FocusedNode.Tag.ToString().Substring(0, 2) = "DR" Then
                    EditHashTable(objMain.trvExplorer.FocusedNode("PATH"), True)
                Else
                    EditHashTable(objMain.trvExplorer.FocusedNode.Tag, True)
                End If
            End If

            ' The menu state is rebuilt for the grid selection or the focused tree node, whichever
            ' the check-in came from.
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If
            ' The keep-checkout choice is exposed to callers through blnScankeepCheckout, which is
            ' only set on this successful path.
            blnScankeepCheckout = blnKeepCheckout
            Return True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Keeps the global new-version flag, the version box and the overwrite panel in step with the
    ''' box. Unchecking also clears the version text, so no stale note is sent with an overwrite.
    ''' </summary>
    Private Sub chkNewVersion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNewVersion.CheckedChanged
        Try
            If chkNewVersion.Checked = True Then
                blnCreateVersion = True
                tbxVersion.Enabled = True
                tbxVersion.Properties.ReadOnly = False
                pnlOverwrite.Visible = False
            Else
                blnCreateVersion = False
                tbxVersion.Text = ""
                tbxVersion.Enabled = False
                tbxVersion.Properties.ReadOnly = True
                pnlOverwrite.Visible = True
            End If
            chkSaveAs.Visible = CanSaveAsPDF
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Delete and keep checkout exclude each other: checking delete unchecks keep checkout, and
    ''' that fires chkCheckout_CheckedChanged in turn.
    ''' </summary>
    Private Sub chkDelete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDelete.CheckedChanged
        Try
            If chkDelete.Checked = True Then
                blnChekinDel = True
                chkCheckout.Checked = False
                blnCheckout = False
            Else
                blnChekinDel = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the global new-version flag and note before closing with Cancel, so they no longer
    ''' hold this dialog's values.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            blnCreateVersion = False
            strVersionNote = ""
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checking keep checkout unchecks delete. Either way btnOk_Click sets both fields again from
    ''' the boxes.
    ''' </summary>
    Private Sub chkCheckout_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCheckout.CheckedChanged
        Try
            If chkCheckout.Checked = True Then
                blnCheckout = True
                chkDelete.Checked = False
                blnChekinDel = False
            Else
                blnChekinDel = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps blnSubFld in step with the box. btnOk_Click sets the same value again before Checkin.
    ''' </summary>
    Private Sub ChkSubFolders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSubFolders.CheckedChanged
        Try
            If ChkSubFolders.Checked = True Then
                blnSubFld = True
            Else
                blnSubFld = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The user list can be edited only while notifying users is checked. btnOk_Click then requires
    ''' at least one entry.
    ''' </summary>
    Private Sub chkNotifyUser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNotifyUser.CheckedChanged
        Try
            dvAttachUser.Enabled = chkNotifyUser.Checked
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the checkout of StrFileid without checking anything in, then refreshes the main
    ''' window and closes with OK. It closes with OK even when the object does not exist or the undo
    ''' is refused.
    ''' </summary>
    Private Sub btnUndo_Click(sender As Object, e As EventArgs) Handles btnUndo.Click
        Try
            ' A pending sign request only shows message A480. The undo still goes ahead.
            If IsSignRequest(StrFileid) Then
                XtraMessageBox.Show(Message("A480"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Dim FileName As String = objDB.cmdExecuteScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID='" & Replace(StrFileid, "'", "''") & "'")

            Dim Obj As New CLSCHECKINCHECKOUT(False, "", "")
            If IsFileFolderExist(StrFileid.ToString) = True Then
                ' The undo is allowed for the user's own checkout or with the UNDOCHECKOUT right.
                ' Otherwise message A49 is shown.
                If IsCheckoutByMe(StrFileid.ToString) = True OrElse FileFolderRight(StrFileid, MainModule.RIGHT.UNDOCHECKOUT) = True Then
                    Dim dtb As New DataTable()
                    dtb.Columns.Add("ID")
                    dtb.Columns.Add("PATH")
                    dtb.Columns.Add("NAME")
                    dtb.Columns.Add("SEID")
                    dtb.Columns.Add("OWNERID")

                    Dim drow As DataRow = dtb.NewRow()
                    drow("ID") = StrFileid
                    drow("PATH") = StrFileid
                    drow("NAME") = FileName

                    ' The row carries StrFileid as both ID and PATH and the stored file name as
                    ' NAME. SEID and OWNERID stay DBNull, and the edit-mode flag is passed as
                    ' well.
                    Obj.UNDOCHECKOUT(drow, blnEditInMelranex)

                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            ' The main window is refreshed under a wait cursor before the form closes.
            MainModule.WaitCursor()
            objMain.mnuRefresh_ItemClick(Nothing, Nothing)
            MainModule.DefaultCursorSB()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Marking the event as handled stops the spell checker's completion window from appearing.
    ''' </summary>
    Private Sub SpellChecker1_CheckCompleteFormShowing(sender As Object, e As FormShowingEventArgs) Handles SpellChecker1.CheckCompleteFormShowing
        Try
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
