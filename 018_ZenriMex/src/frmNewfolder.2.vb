' Prepares the new-folder dialog in one of two modes chosen by the constructor: a single-folder
' panel or a CSV batch panel. Load then takes the parent and section IDs from the parent path. If
' the parent's cabinet restriction names a folder template, Load applies it, and it reads the
' parent's security, audit and profile settings. In single-folder mode the PropProf control loads
' its own profiles, mapped name, description and notes. In CSV mode GetLookupData rebinds
' lkpProfile and preselects the default profile, filling the shared lookup datasets and
' stored-procedure parameter lists.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraRichEdit.API.Native
Imports DVCommon

Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Becomes True only at the end of a Load that threw nothing, so any exception during Load
    ''' leaves it False.
    ''' </summary>
    Dim blnIsloaded As Boolean = False
    Dim RepoPict As New RepositoryItemPictureEdit

    Dim dtt As New DataTable
    Dim dtCSV As New DataTable
    Dim flag As Integer = 0
    Dim repchkedit As New RepositoryItemCheckEdit
    Dim dslkpstatic As New DataSet

    ''' <summary>
    ''' Parallel lists for the GETALL stored procedure: entry n of arrParam1 names entry n of
    ''' arrValue1, so both are filled and cleared together.
    ''' </summary>
    Dim arrParam1 As ArrayList = New ArrayList()
    Dim arrValue1 As ArrayList = New ArrayList()
    ''' <summary>
    ''' When True, GetLookupData asks GETALL for INTID 2 instead of 10.
    ''' </summary>
    Dim blnfolderprof As Boolean = False
    ''' <summary>
    ''' Controls only whether GetLookupData puts the chosen default profile into
    ''' lkpProfile.EditValue; getGridPropDefault runs either way.
    ''' </summary>
    Dim blnShowlkpProfile As Boolean = True
    Public dtExt_prop As New DataTable
    Public dtInherited As New DataTable
    Public dtProfPropMap As New DataTable
    ''' <summary>
    ''' Set to True, together with blnShowDynProp, only on the CSV path of Load, just before
    ''' fillCSVProfileIndexPanel runs.
    ''' </summary>
    Dim blnFillInherited As Boolean = False
    Dim blnIsLive_Profile As Boolean = False
    Dim blnShowDynProp As Boolean = False
    Private uniquekey As Integer = 0
    ''' <summary>
    ''' Cleared, together with dslkpstatic, by every GetLookupData call that gets past its empty-ID
    ''' check.
    ''' </summary>
    Dim dslkp As New DataSet
    Dim blnfirelkpprofilechng As Boolean = True

    ''' <summary>
    ''' Stores the parent path, section and workflow flag for Load; NewFolderCSV decides which panel
    ''' is visible, and Load later branches on that visibility rather than on the flag.
    ''' </summary>
    Sub New(ByVal strpid As String, ByVal strsection As String, ByVal blnwf As Boolean, ByVal Optional NewFolderCSV As Boolean = False)
        InitializeComponent()
        strFullParentIDPath = strpid
        Me.blnwf = blnwf
        Me.strsection = strsection
        If objMain IsNot Nothing Then PropProf.ScaleFactor = objMain.scaleFactor
        If (NewFolderCSV) Then
            pnlFoder.Visible = False
            pnlFolderCSV.Visible = True
            pnlProperties.Visible = False
            Text = strDVCommonTitle & " - " & My.Resources.BatchFolder
            ' In CSV mode the lookup first lists every row of PROFILE; Load rebinds it later
            ' through GetLookupData with the profiles GETALL returns for the parent.
            Dim strque As String = "SELECT PROFILENAME,PROFILEID FROM PROFILE "
            Dim dtLookup As DataTable = objDB.cmdDataTable(strque)
            If Not dtLookup Is Nothing Then
                dtLookup.DefaultView.Sort = "PROFILENAME"
                lkpProfile.Properties.DataSource = dtLookup
                lkpProfile.Properties.Columns.Add(New LookUpColumnInfo((dtLookup.Columns("PROFILEID").ToString)))
                lkpProfile.Properties.Columns.Add(New LookUpColumnInfo((dtLookup.Columns("PROFILENAME").ToString)))
                lkpProfile.Properties.DisplayMember = dtLookup.Columns("PROFILENAME").ToString
                lkpProfile.Properties.ValueMember = dtLookup.Columns("PROFILEID").ToString
                lkpProfile.Properties.Columns.Item(0).Caption = My.Resources.Profile_Cap_Name
                lkpProfile.Properties.Columns("PROFILENAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                lkpProfile.Properties.Columns.Item(1).Caption = My.Resources.Profile_Cap_ID
                ' PROFILEID stays as a hidden column so it can serve as ValueMember while users
                ' see only names.
                lkpProfile.Properties.Columns(dtLookup.Columns("PROFILEID").ToString).Visible = False
                ' The dropdown shows one row per profile up to 7: 3 profiles give 3 rows, 12 give
                ' 7, and an empty table leaves DropDownRows unchanged.
                If dtLookup.Rows.Count > 0 Then
                    Dim ilkprws As Integer = dtLookup.Rows.Count
                    If ilkprws < 7 Then
                        lkpProfile.Properties.DropDownRows = ilkprws
                    Else
                        lkpProfile.Properties.DropDownRows = 7
                    End If
                End If
            End If
        Else
            pnlFoder.Visible = True
            pnlFolderCSV.Visible = False
            pnlProperties.Visible = True
            Text = strDVCommonTitle & " - " & My.Resources.NewFolder
            pnlProperties.Visible = True
            pnlCSVProperties.Visible = False
        End If


    End Sub
    Private Sub fillCSVProfileIndexPanel()
        Try
            ' Passing False for both flags makes GetLookupData also pick the default profile and
            ' load its grid defaults.
            GetLookupData(StrParentId, False, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmNewfolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dsTrigger As DataSet

        Try
            LoadApplicationIcon(Me)
            ' With spell checking off, the checker is detached and its menu is turned off on all
            ' six text boxes of both panels.
            If blnIsSpellCheckEnabled Then
                SpellChecker1.ParentContainer = Me
                setSpellCheckProperties(SpellChecker1)
            Else
                SpellChecker1.ParentContainer = Nothing
                SpellChecker1.SetShowSpellCheckMenu(txtNotes, False)
                SpellChecker1.SetShowSpellCheckMenu(txtName, False)
                SpellChecker1.SetShowSpellCheckMenu(txtDesc, False)
                SpellChecker1.SetShowSpellCheckMenu(txtNotesCSV, False)
                SpellChecker1.SetShowSpellCheckMenu(txtCSVFileName, False)
                SpellChecker1.SetShowSpellCheckMenu(txtDescCSV, False)

            End If

            ' The ID after the last backslash is the parent folder, and the 10 characters just
            ' before it are the section: "S000000001\F000000002" gives StrParentId "F000000002"
            ' and sectionID "S000000001". Fewer than 10 characters before the backslash make
            ' Substring throw, and Load stops.
            If InStr(strFullParentIDPath.ToString, "\") <> 0 Then
                StrParentId = strFullParentIDPath.ToString.Substring(strFullParentIDPath.ToString.LastIndexOf("\") + 1)
                sectionID = strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10)
            Else
                StrParentId = strFullParentIDPath
            End If
            GetSection()

            ' Only the template's top-level structure row (FOLDERHEADER NULL) supplies
            ' description, notes and icon; quotes in the ID are doubled before it enters the SQL
            ' text.
            Dim strquery As String = "SELECT FT.TEMPLATEID,FT.TEMPLATENAME,FS.ACTUALICON ICONID,FS.FOLDERDESC,FS.NOTES " &
                                    "FROM CABINETRESTRICTION C INNER JOIN FOLDERTEMPLATEMASTER FT ON C.TEMPLATEID=FT.TEMPLATEID " &
                                    "INNER JOIN FOLDERTEMPLATESTRUCTURE FS ON FS.FTID=FT.TEMPLATEID AND FS.FOLDERHEADER IS NULL " &
                                    " WHERE C.FOLDERID='" & StrParentId.Replace("'", "''") & "'"
            Dim dtTemplate As DataTable = objDB.cmdDataTable(strquery)
            ' A template locks the dialog into template mode: both radio groups are disabled, and
            ' only the first returned row is used.
            If dtTemplate.Rows.Count > 0 Then
                rdoNormal.SelectedIndex = -1
                rdoTemplate.SelectedIndex = 0
                rdoNormal.Enabled = False
                lblTemplateName.Text = "(" & dtTemplate.Rows(0)("TEMPLATENAME").ToString & ")"
                lblTemplateName.ToolTip = "(" & dtTemplate.Rows(0)("TEMPLATENAME").ToString & ")"
                ' txtName.Tag carries the template ID; in single-folder mode the name text is
                ' replaced later by PropProf.SetMappedFileName.
                txtName.Tag = dtTemplate.Rows(0)("TEMPLATEID").ToString
                txtDesc.Text = dtTemplate.Rows(0)("FOLDERDESC").ToString
                txtNotes.Text = dtTemplate.Rows(0)("NOTES").ToString
                txtDescCSV.Text = dtTemplate.Rows(0)("FOLDERDESC").ToString
                txtNotesCSV.Text = dtTemplate.Rows(0)("NOTES").ToString
                rdoTemplate.Enabled = False

                ' Icon keys are "AUM" plus the icon ID: NULL gives key "AUM1" and Tag 1 as an
                ' Integer, while ICONID 5 gives "AUM5" and Tag "5" as a String. Only a template
                ' icon hides the change-icon links.
                If IsDBNull(dtTemplate.Rows(0)("ICONID")) Then
                    If objMain IsNot Nothing Then PictIcon.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM1"))
                    PictIcon.Tag = 1
                    If objMain IsNot Nothing Then PictIconCSV.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM1"))
                    PictIconCSV.Tag = 1
                Else
                    If objMain IsNot Nothing Then PictIcon.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM" & dtTemplate.Rows(0)("ICONID").ToString))
                    PictIcon.Tag = dtTemplate.Rows(0)("ICONID").ToString
                    If objMain IsNot Nothing Then PictIconCSV.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM" & dtTemplate.Rows(0)("ICONID").ToString))
                    PictIconCSV.Tag = dtTemplate.Rows(0)("ICONID").ToString
                    HypChangeIcon.Visible = False
                    HypChangeIconCSV.Visible = False
                End If
            Else
                ' Without a template, the normal radio is preselected only in single-folder mode;
                ' in CSV mode the radios are left untouched.
                If pnlFoder.Visible Then
                    rdoTemplate.SelectedIndex = -1
                    rdoNormal.SelectedIndex = 0
                End If
                If objMain IsNot Nothing Then PictIcon.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM1"))
                PictIcon.Tag = 1
                If objMain IsNot Nothing Then PictIconCSV.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM1"))
                PictIconCSV.Tag = 1
            End If
            dtTemplate.Dispose()

            dsTrigger = New DataSet
            ' This expects exactly one FOLDERSTRUCTURE row for the parent. No row, or a DBNull in
            ' SECURITYID, AUDITID or AUDITINHERIT, throws here and the dialog stays unloaded; a
            ' parent without a profile template (PROFILEID NULL) gives an empty ProfileTId.
            objDB.cmdDataset("SELECT SECURITYID,AUDITID,PROFILEID,AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID='" & StrParentId.Replace("'", "''") & "'", dsTrigger, "PARENTTEMPID")
            SecurityTid = dsTrigger.Tables("PARENTTEMPID").Rows(0).Item("SECURITYID")
            AuditTid = dsTrigger.Tables("PARENTTEMPID").Rows(0).Item("AUDITID")
            ProfileTId = dsTrigger.Tables("PARENTTEMPID").Rows(0).Item("PROFILEID").ToString
            blnAuditInherit = dsTrigger.Tables("PARENTTEMPID").Rows(0).Item("AUDITINHERIT")
            ' Branches on the panel visibility set in the constructor, so exactly one of the two
            ' setups runs.
            If pnlFoder.Visible Then
                PropProf.AutoFillInheritedProps = True
                PropProf.DyanmicProp = True
                PropProf.FillAllAvailableProfiles = True
                PropProf.clear_lkpProfile(strUserId, connectionString)
                PropProf.GetLookupData(StrParentId, False, False)
                PropProf.AllowEdit = True
                ' The name is always replaced by the mapped name, while description and notes are
                ' filled only when still empty, so template values survive.
                txtName.Text = PropProf.SetMappedFileName("", "", "", Nothing)
                If txtDesc.Text.Trim = "" Then
                    txtDesc.Text = PropProf.SetMappedFileDesc("", "", Nothing)
                End If
                If txtNotes.Text.Trim = "" Then
                    txtNotes.Text = PropProf.SetMappedDocNotes("", "", Nothing)
                End If

                SETLOCKED_FILENAMEDESCNOTE()

                ' Rows with PROPERTYFLAG 3 and DATATYPE Numeric get DYNAMIC_TAGS recomputed from
                ' their current value and written back in place into PropProf.dtProp.
                For Each dr As DataRow In PropProf.dtProp.Rows
                    If dr("PROPERTYFLAG") = "3" And dr("DATATYPE") = "Numeric" Then
                        Dim strNuminidx As String = PropProf.UpdateNumericIndex(dr("PROPERTYID"), dr("PROPERTYVALUE"), dr("DYNAMIC_TAGS").ToString)
                        dr("DYNAMIC_TAGS") = strNuminidx
                    End If
                Next
                Me.ActiveControl = txtName
                txtName.Select()
                txtName.Focus()
            ElseIf pnlFolderCSV.Visible Then
                blnShowDynProp = True
                blnFillInherited = True
                fillCSVProfileIndexPanel()
                ' The CSV panel starts with blank description and notes even when a template
                ' filled them above.
                txtDescCSV.Text = ""
                txtNotesCSV.Text = ""
                SETLOCKED_FILENAMEDESCNOTE()

            End If
            blnIsloaded = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' dsTrigger is still Nothing if Load failed before creating it, hence the check.
            If dsTrigger IsNot Nothing Then dsTrigger.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Binds lkpProfile to what GETALL returns for the last segment of strfid. Unless blninternal
    ''' or blnpropval is True, it then selects the default profile; blnpropval is stored in
    ''' blnFillpropVal, which the selection step reads.
    ''' </summary>
    Sub GetLookupData(ByVal strfid As String, Optional ByVal blnpropval As Boolean = False, Optional ByVal blninternal As Boolean = False)
        Try
            ' A Nothing or blank ID returns before any shared state is cleared.
            If strfid Is Nothing Then Exit Sub
            If strfid.ToString.Trim = "" Then Exit Sub
            ' Only the part after the last path separator is used: "S1\F2" gives "F2". An ID
            ' ending in a separator gives "", which skips the procedure call and leaves dtLookup1
            ' Nothing, so nothing is rebound and strProfId becomes "".
            strFlFldrId = System.IO.Path.GetFileName(strfid)
            blnFillpropVal = blnpropval
            dslkp.Tables.Clear()
            dslkpstatic.Tables.Clear()
            arrParam1.Clear()
            arrValue1.Clear()
            Dim dtLookup1 As DataTable
            If strFlFldrId.Trim <> "" Then
                If blnfolderprof = True Then
                    arrParam1.Add("INTID")
                    arrValue1.Add(2)
                    arrParam1.Add("FID")
                    arrValue1.Add(System.IO.Path.GetFileName(strFlFldrId))
                    arrParam1.Add("UID")
                    arrValue1.Add(strUserId)
                Else
                    arrParam1.Add("INTID")
                    arrValue1.Add(10) 'fill ProfileLookUp
                    arrParam1.Add("FID")
                    arrValue1.Add(System.IO.Path.GetFileName(strFlFldrId))
                    arrParam1.Add("UID")
                    arrValue1.Add(strUserId)
                End If
                dtLookup1 = New DataTable
                dtLookup1 = objDB.storeProcedureDataTable("GETALL", arrParam1, arrValue1, Nothing)
                arrParam1.Clear()
                arrValue1.Clear()
            End If

            If Not dtLookup1 Is Nothing Then
                clear_lkpProfile(strUserId, connectionString)

                ' Same binding as in the constructor: names are sorted ascending, PROFILEID is
                ' hidden as the value, and the dropdown is capped at 7 rows.
                dtLookup1.DefaultView.Sort = "PROFILENAME"
                lkpProfile.Properties.DataSource = dtLookup1
                lkpProfile.Properties.Columns.Add(New LookUpColumnInfo((dtLookup1.Columns("PROFILEID").ToString)))
                lkpProfile.Properties.Columns.Add(New LookUpColumnInfo((dtLookup1.Columns("PROFILENAME").ToString)))
                lkpProfile.Properties.DisplayMember = dtLookup1.Columns("PROFILENAME").ToString
                lkpProfile.Properties.ValueMember = dtLookup1.Columns("PROFILEID").ToString
                lkpProfile.Properties.Columns.Item(0).Caption = "Profile Name"
                lkpProfile.Properties.Columns("PROFILENAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                lkpProfile.Properties.Columns.Item(1).Caption = "Profile ID"
                lkpProfile.Properties.Columns(dtLookup1.Columns("PROFILEID").ToString).Visible = False
                If dtLookup1.Rows.Count > 0 Then
                    Dim ilkprws As Integer = dtLookup1.Rows.Count
                    If ilkprws < 7 Then
                        lkpProfile.Properties.DropDownRows = ilkprws
                    Else
                        lkpProfile.Properties.DropDownRows = 7
                    End If
                End If

            End If


            If blninternal = False Then
                If blnFillpropVal = False Then
                    If dtLookup1 IsNot Nothing AndAlso dtLookup1.Rows.Count > 0 Then

                        ' Picks the first row whose DEFAULTPROFILE is "True" and whose PROFILEID
                        ' is not empty. With no match, or no rows at all, strProfId becomes "" and
                        ' no grid defaults load.
                        Dim rows = From n In dtLookup1
                                   Where n("DEFAULTPROFILE") = "True" And n("PROFILEID") <> ""
                                   Select n
                        If rows.Count > 0 Then
                            strProfId = rows.First()("PROFILEID")
                        Else
                            strProfId = ""
                        End If
                    Else
                        strProfId = ""
                    End If
                    If blnShowlkpProfile And strProfId <> "" Then
                        lkpProfile.EditValue = strProfId
                    End If
                    If strProfId <> "" Then
                        getGridPropDefault(strProfId)
                    End If

                End If
            End If

        Catch ex As Exception
            ' Errors are always logged and shown in a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
