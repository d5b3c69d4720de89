' Sets up a properties dialog for whatever the main window has selected, choosing the layout by
' the two-character prefix of strFileFolderID: "DR" for a cabinet, "FD" for a folder, "FL" for a
' file, or a reduced General-only view when several grid rows are selected. The load handler fills
' shared fields (tableName, strOwnID, drwr, and a rewritten strFileFolderID for cabinets) before
' it calls the fill routines that follow the Select. It then grants or withholds the security,
' profile and owner controls through FileFolderRight checks. SetColoumnChooser decides from the
' foldersetting table whether this user has a saved column layout for the folder. AddDefCol splits
' the eight standard "DC" columns into those already assigned and those still available, and binds
' the available ones to a grid. The three routines with handlers log the full exception through
' WriteLog and show it only when Show_Error is set.
Imports ZenriMex
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.OleDb
Imports DevExpress.XtraGrid

Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs once when the form opens; enterPropValue is called before the multi-select test, so it
    ''' runs in both branches, and the right checks after the If also run in both branches against
    ''' whatever strFileFolderID holds at that point.
    ''' </summary>
    Private Sub frmEditCabinetFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'This Function Is Used To Load All Default Values For Cabinet Or Folder Profile
        Try
            LoadApplicationIcon(Me)
            Me.Text = "Properties"
            lblLoc.Properties.ReadOnly = True
            enterPropValue()

            'If more then one document select then hide all the property page
            If objMain.gvActiveView.SelectedRowsCount > 1 AndAlso blnClickOnGrid Then
                ' Several rows selected from a grid click: name, description and Apply are hidden,
                ' and tabs 1 to 4 are turned off, so only the General page remains.
                txtName.Visible = False
                txtDescr.Visible = False
                lblName.Visible = False
                lblDescription.Visible = False
                CmdApply.Visible = False
                lblLoc.BackColor = Me.tabPageGeneral.BackColor
                Me.tabctrlNew.TabPages(1).PageVisible = False
                Me.tabctrlNew.TabPages(2).PageVisible = False
                Me.tabctrlNew.TabPages(3).PageVisible = False
                Me.tabctrlNew.TabPages(4).PageVisible = False
                DisplaySize()
                ' Needs strFileFolderID to be at least 2 characters long; a shorter ID throws
                ' ArgumentOutOfRangeException, which the Catch below logs.
                If strFileFolderID.Substring(0, 2) = "DR" Then
                    lblLoc.Text = "All in Melranex"
                Else
                    ' Needs at least 10 characters in the ID, and a GetPath result that contains a
                    ' ">" so that strPath(1) exists. For example, "X>A\B\C" gives strPath(1) =
                    ' "A\B\C".
                    strPath = GetPath(strFileFolderID.Substring(0, 10), "N").Split(CChar(">"))
                    ' On the search tab the selected items can come from different folders, so no
                    ' single path is shown.
                    If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                        lblLoc.Text = "Various Folders"
                    Else
                        If InStr(strPath(1), "\") <> 0 Then
                            ' Drops the last path segment, so "A\B\C" is shown as "All in
                            ' Melranex\A\B".
                            lblLoc.Text = "All in Melranex" & "\" & strPath(1).Substring(0, strPath(1).LastIndexOf("\"))
                        Else
                            ' With no backslash, for example "X>A", the whole segment is kept:
                            ' "All in Melranex\A".
                            lblLoc.Text = "All in Melranex" & "\" & strPath(1)
                        End If
                    End If
                End If
                lblFile.Text = "Multiple Types"
                lblline3.Visible = False
                lblline2.Visible = False
                lblCreate.Visible = False
                lblCrt.Visible = False
                lblChOut.Visible = False
                lblCkOut.Visible = False
                lblOwn.Visible = False
                lblOwner.Visible = False
                cmdOwn.Visible = False
                ' Moves OK into Cancel's place and Cancel into the hidden Apply's place. OK must
                ' be moved first, because it reads Cancel's position before Cancel moves.
                cmdOk.Location = cmdCancel.Location
                cmdCancel.Location = CmdApply.Location
                ' Shrinks the General page once the date, check-out and owner rows have been
                ' hidden.
                tabPageGeneral.Height = 90 'Resize general tab page
                pictFolfil.Image = imgDIcon.Images(1)

            Else

                ' Apply starts disabled; it is disabled again near the end of loading, after the
                ' fill routines have run.
                CmdApply.Enabled = False
                Select Case strFileFolderID.Substring(0, 2)
                    'Case when select cabinet
                    Case "DR"
                        ' drwr keeps "DR" so the cabinet icon can be copied at the end of loading.
                        ' The ID is then replaced by getFolderID's result, so the owner query and
                        ' every later call see that folder ID instead of the DR ID.
                        drwr = strFileFolderID.Substring(0, 2)
                        strFileFolderID = getFolderID(strFileFolderID)
                        tableName = "folderright"
                        ' Reads the owner of the resolved folder; this must come after the
                        ' getFolderID rewrite just above.
                        strOwnID = objDB.cmdExecuteScalar("select ownerid from folderstructure where folderid='" & strFileFolderID & "'", True)
                        FillCabinetProfile()
                        'Case when select folder
                    Case "FD"

                        ' tableName is set here, before the shared fill routines below are called.
                        tableName = "folderright"
                        ' The profile grid allows only a single selected row for folders.
                        FillFolderProfile(strFileFolderID)
                        gvProfile.OptionsSelection.MultiSelect = False
                        strOwnID = objDB.cmdExecuteScalar("select ownerid from folderstructure where folderid='" & strFileFolderID & "'", True)
                        'Add more field in General page for folder
                        Dim lblDtm = New Label
                        ' Adds a "Modified:" caption 25 px below the Created row. lblmod and
                        ' lblacd are form fields, and they receive the values beside these
                        ' captions.
                        lblDtm.Text = "Modified:"
                        lblDtm.Font = New Font("Tahoma", 10)
                        lblDtm.Size = New Size(84, 16)
                        lblDtm.Location = New Point(16, lblCrt.Location.Y + 25)
                        Me.tabPageGeneral.Controls.Add(lblDtm)
                        ' The value label lines up with lblLoc's X position, so it sits in the
                        ' same column as the location text.
                        lblmod.Font = New Font("Tahoma", 10)
                        lblmod.Size = New Size(296, 16)
                        lblmod.Location = New Point(lblLoc.Location.X, lblCrt.Location.Y + 25)
                        Me.tabPageGeneral.Controls.Add(lblmod)

                        Dim lblAcs = New Label
                        ' The "Accessed:" row sits another 25 px lower.
                        lblAcs.Text = "Accessed:"
                        lblAcs.Font = New Font("Tahoma", 10)
                        lblAcs.Size = New Size(84, 16)
                        lblAcs.Location = New Point(16, lblmod.Location.Y + 25)
                        Me.tabPageGeneral.Controls.Add(lblAcs)
                        lblacd.Font = New Font("Tahoma", 10)
                        lblacd.Size = New Size(296, 16)
                        lblacd.Location = New Point(lblLoc.Location.X, lblmod.Location.Y + 25)
                        Me.tabPageGeneral.Controls.Add(lblacd)
                        'Shifting the lable,combobox in General page according to increse the label(lblOwn,lblOwner and cmdOwn) occupied space
                        lblChOut.Location = New Point(16, lblacd.Location.Y + 25)
                        ' Rows below are pushed down relative to lblacd. For example, if lblCrt.Y
                        ' were 100, Modified would be at 125, Accessed at 150, the checked-out row
                        ' and imgIcon at 175, lblline3 at 200, the owner labels at 210 and cmdOwn
                        ' at 208.
                        lblCkOut.Location = New Point(122, lblacd.Location.Y + 25)
                        imgIcon.Location = New Point(122, lblacd.Location.Y + 25)
                        lblline3.Location = New Point(4, lblCkOut.Location.Y + 25)
                        lblOwner.Location = New Point(lblOwner.Location.X, lblline3.Location.Y + 10)
                        lblOwn.Location = New Point(lblOwn.Location.X, lblline3.Location.Y + 10)
                        ' The owner button sits 2 px above the owner labels, so it lines up with
                        ' their text.
                        cmdOwn.Location = New Point(cmdOwn.Location.X, lblline3.Location.Y + 8)

                        'Case when select file
                    Case "FL"
                        ' The file rights table is used instead of folderright.
                        tableName = "fileright"
                        Dim dcName = New DataColumn
                        Dim dcValue = New DataColumn
                        Dim pRired = New DataColumn
                        Dim dataTyp = New DataColumn
                        Dim propId = New DataColumn
                        ' Prop is a form-level table; it gets five columns for property name,
                        ' value, data type, required flag and ID.
                        Prop.Columns.Add("PROPERTYNAME")
                        Prop.Columns.Add("PROPERTYVALUE")
                        Prop.Columns.Add("DATATYPE")
                        Prop.Columns.Add("REQUIREDFIELD")
                        Prop.Columns.Add("PROPERTYID")
                        dsProp.Tables.Add("Prop")
                        FillcmbProfile()
                        ' A file's owner comes from the container table, keyed by fileid, not from
                        ' folderstructure.
                        strOwnID = objDB.cmdExecuteScalar("select ownerid from container where fileid='" & strFileFolderID & "'", True)
                        ' A file has no children, so the option to apply settings to sub-items is
                        ' disabled.
                        chkSubsettings.Enabled = False
                        ' In case of file type remove the lableFolder and containt from General page and shift all the lable and textbox 
                        tabPageGeneral.Controls.Remove(lblFileFol)
                        ' With the folder-type and contents labels removed, the rows below are
                        ' moved up into the freed space.
                        tabPageGeneral.Controls.Remove(lblContain)
                        ' lblline2 takes lblSize's old Y before lblSize itself moves, so this line
                        ' must stay ahead of the next one.
                        lblline2.Location = New Point(8, lblSize.Location.Y)
                        lblSize.Location = New Point(16, lblLoc.Location.Y + 25)
                        lblbyte.Location = New Point(lblLoc.Location.X, lblLoc.Location.Y + 25)
                        ' The Created row sits 5 px below the moved separator.
                        lblCreate.Location = New Point(16, lblline2.Location.Y + 5)
                        lblCrt.Location = New Point(lblLoc.Location.X, lblline2.Location.Y + 5)
                        ' Only the file layout shows the version field.
                        txtVer.Visible = True
                        lblVersion.Visible = True
                        'Add more label in General page for file
                        Dim lblDtm = New Label
                        ' Same "Modified:" caption as in the folder layout, placed 25 px below
                        ' lblCrt.
                        lblDtm.Text = "Modified:"
                        lblDtm.Font = New Font("Tahoma", 10)
                        lblDtm.Size = New Size(84, 16)
                        lblDtm.Location = New Point(16, lblCrt.Location.Y + 25)
                        Me.tabPageGeneral.Controls.Add(lblDtm)

                        ' The file layout places the owner, separator and check-out rows at fixed
                        ' coordinates, not relative to the rows above as the folder layout does.
                        lblOwner.Location = New Point(16, 265)
                        lblOwn.Location = New Point(122, 265)
                        cmdOwn.Location = New Point(208, 259)
                        lblline3.Location = New Point(16, 254)
                        lblChOut.Location = New Point(16, 235)
                        lblCkOut.Location = New Point(122, 235)

                        ' lblmod and lblacd are positioned relative to lblCrt, after lblCrt was
                        ' moved up for the file layout.
                        lblmod.Font = New Font("Tahoma", 10)
                        lblmod.Size = New Size(296, 16)
                        lblmod.Location = New Point(lblLoc.Location.X, lblCrt.Location.Y + 25)
                        Me.tabPageGeneral.Controls.Add(lblmod)

                        Dim lblAcs = New Label
                        lblAcs.Text = "Accessed:"
                        lblAcs.Font = New Font("Tahoma", 10)
                        lblAcs.Size = New Size(84, 16)
                        lblAcs.Location = New Point(16, lblmod.Location.Y + 25)
                        Me.tabPageGeneral.Controls.Add(lblAcs)
                        lblacd.Font = New Font("Tahoma", 10)
                        lblacd.Size = New Size(296, 16)
                        lblacd.Location = New Point(lblLoc.Location.X, lblmod.Location.Y + 25)
                        Me.tabPageGeneral.Controls.Add(lblacd)

                        lblCrt.Location = New Point(lblCrt.Location.X, lblCrt.Location.Y)
                        '************
                        tabctrlNew.TabPages(4).PageVisible = False
                End Select
                'Call The Function For Fill Or Set All Property Default Value
                FillGeneralInfo()
                ' These fill and setup calls run after the Select, so they see the tableName,
                ' strOwnID and possibly rewritten strFileFolderID that it set.
                FillUserGropup()
                FillGridRight(False)
                SetAuditSettings()
                SetColoumnChooser()
                ' The first entry of the rights checklist is always reset to unchecked once the
                ' single-item view has loaded.
                Me.clboxRight.Items(0).CheckState() = CheckState.Unchecked
            End If

            ' Without the change-security right, blnRight is set and every control that edits
            ' permissions is disabled.
            If FileFolderRight(strFileFolderID, RIGHT.FCHANGESECURITY, Nothing) Then
                Me.grpSecurity.Enabled = True
                Me.cmdAdd.Enabled = True
            Else
                blnRight = True
                Me.cmdAdd.Enabled = False
                Me.cmdRemove.Enabled = False
                Me.grpSecurity.Enabled = False
                Me.chkSecSub.Enabled = False

            End If
            ' The form leaves Load with Apply disabled in both branches; in the multi-select view
            ' it is also hidden.
            Me.CmdApply.Enabled = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            ' blnGeneral is reset after all loading, so the form starts with the flag cleared.
            blnGeneral = False
            ' drwr is only set in the cabinet branch; for a cabinet, the folder picture box shows
            ' the same image as pictFolfil.
            If drwr = "DR" Then
                pbxFolder.Image = pictFolfil.Image
            End If

            'Check for Required field
            If FileFolderRight(strFileFolderID, RIGHT.FCHANGEPROFILE, Nothing) Then
                ' Required-field handling runs only for users who may change the profile.
                RqrdFld_Present()
            End If

            If FileFolderRight(strFileFolderID, RIGHT.FCHANGEOWNER, Nothing) Then
                ' With the change-owner right, blnOwnerChange is set. Without it, both the owner
                ' button and entry 8 of the rights checklist are disabled.
                cmdOwn.Enabled = True
                blnOwnerChange = True

            Else

                Me.cmdOwn.Enabled = False
                Me.clboxRight.Items(8).Enabled() = False
            End If

            'Catch the error
        Catch ex As Exception
            ' Failures are written to the log with the full stack trace; a popup is shown only
            ' when Show_Error is on.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try

    End Sub
    Private Function enterPropValue()
    End Function
    ''' <summary>
    ''' Sets ChkPropertyDisplay and blnCCSet from whether this user has saved column settings for
    ''' the folder. The cabinet branch of Load replaces strFileFolderID before this runs, so the
    ''' "DR" test sees the rewritten ID, not the original one.
    ''' </summary>
    Private Sub SetColoumnChooser()
        Try
            'Coloumn chooser settings
            If strFileFolderID.StartsWith("DR") Then
                ' On an early exit, ChkPropertyDisplay and blnCCSet keep whatever values they
                ' already had.
                Exit Sub
            End If
            ' Counts this user's foldersetting rows for the folder, ignoring those whose
            ' PROPERTYID starts with "TH". The SQL uses the "substring(... from 1 for 2)" form.
            Dim oresultchk As Integer = objDB.cmdExecuteScalar("select  count(foldersetting.FOLDERID)" _
                                                                   & " from foldersetting " _
                                                                   & " where foldersetting.folderid ='" & strFileFolderID & "'" _
                                                                   & " and foldersetting.USERID ='" & strUserId.Trim() & "'" _
                                                                   & " and  (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <>'TH'", (False))
            ' A count of zero means no saved layout: the check box is cleared, blnCCSet is false
            ' and the default column chooser is shown. Any other count sets both to true.
            If oresultchk = 0 Then
                blnCCSet = False
                ChkPropertyDisplay.Checked = False
                'If no value present in foldersetting table 
                'Add the default coloumn
                DisplayColoumnChooser()
            Else
                ChkPropertyDisplay.Checked = True
                blnCCSet = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds two lists from the eight standard columns DC0001 to DC0008. Those in the user's saved
    ''' folder settings go into dsAssgProp.Tables(0) as id, display name and order. Those not found
    ''' there go into dsDefProp's "DefCol" table, which is bound to gdDefCol. Neither table is
    ''' cleared here, so rows already in them are kept and counted.
    ''' </summary>
    Private Sub AddDefCol()
        Try
            Dim myRow As DataRow
            Dim dtDefaultCol As New DataTable
            Dim rowCheck As Boolean
            ' Reads saved settings in ORDERID order, skipping any PROPERTYID that starts with "PR"
            ' or "TH".
            fbReader = objDB.cmdExecuteReader("Select FOLDERSETTING.PROPERTYID,FOLDERSETTING.ORDERID " _
                                    & " FROM FOLDERSETTING" _
                                    & " WHERE FOLDERSETTING.FOLDERID ='" & strFileFolderID & "'" _
                                    & " and FOLDERSETTING.USERID ='" & strUserId.Trim() & "'" _
                                    & " and  (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <> 'PR'" _
                                    & " and  (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <> 'TH'" _
                                    & " ORDER BY FOLDERSETTING.ORDERID ")

            While fbReader.Read
                ' Resetting myRow means a PROPERTYID outside DC0001 to DC0008 adds no row.
                myRow = Nothing
                Select Case fbReader.Item("propertyid")
                    Case "DC0001"
                        myRow = dsAssgProp.Tables(0).NewRow()
                        myRow(0) = fbReader.Item("PROPERTYID")
                        myRow(1) = "Description"
                        myRow(2) = fbReader.Item("ORDERID")
                    Case "DC0002"
                        myRow = dsAssgProp.Tables(0).NewRow()
                        myRow(0) = fbReader.Item("PROPERTYID")
                        myRow(1) = "Size"
                        myRow(2) = fbReader.Item("ORDERID")
                    Case "DC0003"
                        myRow = dsAssgProp.Tables(0).NewRow()
                        myRow(0) = fbReader.Item("PROPERTYID")
                        myRow(1) = "Version"
                        myRow(2) = fbReader.Item("ORDERID")
                    Case "DC0004"
                        myRow = dsAssgProp.Tables(0).NewRow()
                        myRow(0) = fbReader.Item("PROPERTYID")
                        myRow(1) = "Out By"
                        myRow(2) = fbReader.Item("ORDERID")
                    Case "DC0005"
                        myRow = dsAssgProp.Tables(0).NewRow()
                        myRow(0) = fbReader.Item("PROPERTYID")
                        myRow(1) = "Pages"
                        myRow(2) = fbReader.Item("ORDERID")
                    Case "DC0006"
                        myRow = dsAssgProp.Tables(0).NewRow()
                        myRow(0) = fbReader.Item("PROPERTYID")
                        myRow(1) = "Modified Date"
                        myRow(2) = fbReader.Item("ORDERID")
                    Case "DC0007"
                        myRow = dsAssgProp.Tables(0).NewRow()
                        myRow(0) = fbReader.Item("PROPERTYID")
                        myRow(1) = "Created Date"
                        myRow(2) = fbReader.Item("ORDERID")
                    Case "DC0008"
                        myRow = dsAssgProp.Tables(0).NewRow()
                        myRow(0) = fbReader.Item("PROPERTYID")
                        myRow(1) = "Accessed Date"
                        myRow(2) = fbReader.Item("ORDERID")
                End Select

                If Not myRow Is Nothing Then
                    dsAssgProp.Tables(0).Rows.Add(myRow)
                End If
            End While
            ' Each case scans every row of dsAssgProp for its ID and adds the column to DefCol
            ' only when it is absent. For example, saved settings holding DC0002 and DC0006 leave
            ' Description, Version, Out By, Pages, Created Date and Accessed Date in DefCol.
            For dc As Short = 1 To 8
                rowCheck = False
                Select Case dc
                    Case 1
                        For rows As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(rows)("propertyid").ToString = "DC0001" Then
                                rowCheck = True
                                Exit For
                            End If
                        Next
                        If rowCheck = False Then
                            myRow = dsDefProp.Tables("DefCol").NewRow()
                            myRow(0) = "DC0001"
                            myRow(1) = "Description"
                            dsDefProp.Tables("DefCol").Rows.Add(myRow)
                        End If
                    Case 2
                        For rows As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(rows)("propertyid").ToString = "DC0002" Then
                                rowCheck = True
                                Exit For
                            End If
                        Next
                        If rowCheck = False Then
                            myRow = dsDefProp.Tables("DefCol").NewRow()
                            myRow(0) = "DC0002"
                            myRow(1) = "Size"
                            dsDefProp.Tables("DefCol").Rows.Add(myRow)
                        End If
                    Case 3
                        For rows As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(rows)("propertyid").ToString = "DC0003" Then
                                rowCheck = True
                                Exit For
                            End If
                        Next
                        If rowCheck = False Then
                            myRow = dsDefProp.Tables("DefCol").NewRow()
                            myRow(0) = "DC0003"
                            myRow(1) = "Version"
                            dsDefProp.Tables("DefCol").Rows.Add(myRow)
                        End If
                    Case 4
                        For rows As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(rows)("propertyid").ToString = "DC0004" Then
                                rowCheck = True
                                Exit For
                            End If
                        Next
                        If rowCheck = False Then
                            myRow = dsDefProp.Tables("DefCol").NewRow()
                            myRow(0) = "DC0004"
                            myRow(1) = "Out By"
                            dsDefProp.Tables("DefCol").Rows.Add(myRow)
                        End If
                    Case 5
                        For rows As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(rows)("propertyid").ToString = "DC0005" Then
                                rowCheck = True
                                Exit For
                            End If
                        Next
                        If rowCheck = False Then
                            myRow = dsDefProp.Tables("DefCol").NewRow()
                            myRow(0) = "DC0005"
                            myRow(1) = "Pages"
                            dsDefProp.Tables("DefCol").Rows.Add(myRow)
                        End If
                    Case 6
                        For rows As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(rows)("propertyid").ToString = "DC0006" Then
                                rowCheck = True
                                Exit For
                            End If
                        Next
                        If rowCheck = False Then
                            myRow = dsDefProp.Tables("DefCol").NewRow()
                            myRow(0) = "DC0006"
                            myRow(1) = "Modified Date"
                            dsDefProp.Tables("DefCol").Rows.Add(myRow)
                        End If
                    Case 7
                        For rows As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(rows)("propertyid").ToString = "DC0007" Then
                                rowCheck = True
                                Exit For
                            End If
                        Next
                        If rowCheck = False Then
                            myRow = dsDefProp.Tables("DefCol").NewRow()
                            myRow(0) = "DC0007"
                            myRow(1) = "Created Date"
                            dsDefProp.Tables("DefCol").Rows.Add(myRow)
                        End If
                    Case 8
                        For rows As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(rows)("propertyid").ToString = "DC0008" Then
                                rowCheck = True
                                Exit For
                            End If
                        Next
                        If rowCheck = False Then
                            myRow = dsDefProp.Tables("DefCol").NewRow()
                            myRow(0) = "DC0008"
                            myRow(1) = "Accessed Date"
                            dsDefProp.Tables("DefCol").Rows.Add(myRow)
                        End If

                End Select
            Next
            ' The old columns are cleared before rebinding, so the grid builds its columns again
            ' from DefCol's schema.
            gvDefCol.Columns.Clear()
            gdDefCol.DataSource = dsDefProp.Tables("DefCol")
            ' Column 0 holds the DC ID and is hidden; column 1 holds the display name and is
            ' widened to 500.
            If gvDefCol.Columns.Count > 0 Then
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The reader is closed on both the normal and the exception path, as long as fbReader
            ' refers to a reader.
            If fbReader IsNot Nothing Then
                fbReader.Close()
            End If
        End Try
    End Sub

End Class
End Namespace
