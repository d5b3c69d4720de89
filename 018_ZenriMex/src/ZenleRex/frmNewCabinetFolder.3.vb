' Prepares the new cabinet or folder dialog when it loads. The Load handler picks the folder or
' cabinet path from blnFolder, fills the user and group pick lists, builds the rights grid, and
' then loads profiles and drawer icons. Both grid builders first call CreateTableSecurity, which
' gives dtRight its fourteen columns and places it in a fresh dsFileright. They then add rows
' whose columns 4 to 12 are the single characters of a nine-character right string, with Tag "A"
' for group rows and "B" for user rows, and the current user appended last with every right set to
' "Y". The methods catch their own exceptions and log them with WriteLog, so a failure ends only
' the method it occurs in.
Imports ZenriMex
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Namespace Global.ZenleRex
    Partial Public Class frmNewCabinetFolder
        Inherits DevExpress.XtraEditors.XtraForm
#Region "Declarations"
#End Region
#Region "Events"
        ''' <summary>
        ''' The order of steps matters. The height is recorded before any shrinking, and the lists
        ''' and grid are filled before LoadProfile, LoadIcon and the column chooser run.
        ''' </summary>
        Private Sub frmNewCabinetFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Try
                ' Taken before either branch subtracts tabbctrlNew.Height, so it keeps the full
                ' height. For example, 600 stays 600 while the form drops to 600 - 200 - 5 = 395
                ' with a 200-pixel tab control.
                strFrmHeight = Me.Height
                LoadApplicationIcon(Me)
                cmdAdvance.Image = ImageCollection(1)
                ' Folder path: the grid is seeded from the rights already held on the parent
                ' folder StrParentId. The tab control stays visible only when expandNewCab is
                ' True.
                If blnFolder = True Then
                    If expandNewCab = False Then
                        Me.Height = Me.Height - tabbctrlNew.Height - 5
                    End If
                    FillUserGropup(blnFolder)
                    FillGridRightfolder()
                    SetAuditSettings()
                    grpColoumnSetting.Enabled = True
                Else
                    FillUserGropup(False)
                    FillGridRightCabinet()
                    lblFolProf.Text = "Cabinet Profiles"
                    Me.Height = Me.Height - tabbctrlNew.Height - 5
                    grpColoumnSetting.Enabled = False
                    cmdAdvance_Click(Nothing, Nothing)
                End If
                ' Runs after either branch, so the first rights item starts unchecked in both
                ' cases.
                clboxRight.Items(0).CheckState = CheckState.Unchecked
                LoadProfile()
                LoadIcon()
                SetColoumnChoser()
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub
        ''' <summary>
        ''' Selects the second entry (index 1) of grpColoumnSetting. In cabinet mode the group is
        ''' disabled, so the user sees this choice but cannot change it. Errors here are only
        ''' logged.
        ''' </summary>
        Private Sub SetColoumnChoser()
            Try
                grpColoumnSetting.SelectedIndex = 1
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    ex.ToString()
                End If
            End Try
        End Sub
#End Region
#Region "Functions"
        ''' <summary>
        ''' Loads users and groups into dsUser and binds them to the two pick lists. Both branches
        ''' use the same user query, which excludes UR0001, the current user, rows whose delflag is
        ''' not '1', and anyone already in folderright for StrParentId. Folder mode offers only
        ''' groups holding no right on StrParentId, while cabinet mode offers only GR00.
        ''' blnClickUser ends True only when at least one user is listed.
        ''' </summary>
        Private Sub FillUserGropup(Optional ByVal blnFol As Boolean = False)
            Try
                If blnFol = True Then
                    ' blnFirst is set only in this branch. It is True while the folder lists are
                    ' being bound and False once binding is done.
                    blnFirst = True
                    ' Apostrophes in strUserId and StrParentId are doubled so these values stay
                    ' inside their SQL string literals.
                    objDB.cmdDataset("select userid,username from usermaster where userid <> 'UR0001' and userid <> '" & Replace(strUserId, "'", "''") & "' and delflag='1' and userid not in (select userid from folderright where fid= '" & Replace(StrParentId, "'", "''") & "') order by username", dsUser, "User")
                    ilbxUser.DataSource = dsUser.Tables("User").DefaultView
                    ilbxUser.DisplayMember = dsUser.Tables("User").Columns.Item(1).Caption
                    ilbxUser.ValueMember = dsUser.Tables("User").Columns.Item(0).Caption
                    ' An expression column with the constant "0", so every user row reports image
                    ' index 0; the group table gets "1" the same way, giving users and groups
                    ' different icons. The tables must not already have an Icon column, because
                    ' adding a duplicate name throws.
                    dsUser.Tables("User").Columns.Add("Icon", Type.GetType("System.String"), "0")
                    ilbxUser.ImageIndexMember = "Icon"
                    objDB.cmdDataset("select * from groupmaster where groupid not in (select userid from Folderright where fid='" & Replace(StrParentId, "'", "''") & "') order by groupname", dsUser, "Groupmaster")
                    ilbxGroup.DataSource = dsUser.Tables("Groupmaster")
                    ilbxGroup.DisplayMember = dsUser.Tables("Groupmaster").Columns.Item(1).Caption
                    ilbxGroup.ValueMember = dsUser.Tables("Groupmaster").Columns.Item(0).Caption
                    dsUser.Tables("Groupmaster").Columns.Add("Icon", Type.GetType("System.String"), "1")
                    ilbxGroup.ImageIndexMember = "Icon"
                    blnFirst = False
                Else
                    objDB.cmdDataset("select userid,username from usermaster where userid <> 'UR0001' and userid <> '" & Replace(strUserId, "'", "''") & "' and delflag='1' and userid not in (select userid from folderright where fid= '" & Replace(StrParentId, "'", "''") & "') order by username", dsUser, "User")
                    ilbxUser.DataSource = dsUser.Tables("User").DefaultView
                    ilbxUser.DisplayMember = dsUser.Tables("User").Columns.Item(1).Caption
                    ilbxUser.ValueMember = dsUser.Tables("User").Columns.Item(0).Caption
                    dsUser.Tables("User").Columns.Add("Icon", Type.GetType("System.String"), "0")
                    ilbxUser.ImageIndexMember = "Icon"
                    ' Cabinet mode lists only the GR00 group, whatever else groupmaster holds.
                    objDB.cmdDataset("select * from groupmaster where groupid='GR00' order by groupname", dsUser, "Groupmaster")
                    ilbxGroup.DataSource = dsUser.Tables("Groupmaster")
                    ilbxGroup.DisplayMember = dsUser.Tables("Groupmaster").Columns.Item(1).Caption
                    ilbxGroup.ValueMember = dsUser.Tables("Groupmaster").Columns.Item(0).Caption
                    dsUser.Tables("Groupmaster").Columns.Add("Icon", Type.GetType("System.String"), "1")
                    ilbxGroup.ImageIndexMember = "Icon"
                End If
                ' Depends on the user list as bound just above, so it reflects the filtered query,
                ' not the whole usermaster table.
                If ilbxUser.ItemCount > 0 Then
                    blnClickUser = True
                Else
                    blnClickUser = False
                End If
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            Finally
            End Try
        End Sub
        ''' <summary>
        ''' Adds one image and one combo item for every drawericon row whose icon is not null. The
        ''' item value is the row position, and the image index is the image's place in imgDIcon.
        ''' For rows null, A, B on an empty imgDIcon, the items get values 1 and 2 with image
        ''' indexes 0 and 1.
        ''' </summary>
        Private Sub LoadIcon()
            Dim dsIcon As New DataSet
            Try
                Dim imageBytes As Byte()
                Dim ms As MemoryStream
                Dim i As Int16
                dsIcon = objDB.cmdDataset("select icon from drawericon")
                ' The image list is attached before items are added, so each item's image index
                ' resolves against imgDIcon.
                cmbIcon.Properties.SmallImages = imgDIcon
                For i = 0 To dsIcon.Tables(0).Rows.Count - 1
                    If Not IsDBNull(dsIcon.Tables(0).Rows(i).Item("icon")) Then
                        imageBytes = dsIcon.Tables(0).Rows(i).Item("icon")
                        ' The stream is left open because Image.FromStream needs its stream for as
                        ' long as the image is used.
                        ms = New MemoryStream(imageBytes)
                        imgDIcon.Images.Add(Image.FromStream(ms))
                        ' Count - 1 is the index of the image just added, so each item points at
                        ' its own icon even if imgDIcon already held images.
                        cmbIcon.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(CObj(CInt(i)), imgDIcon.Images.Count - 1))
                    End If
                Next
                ' The first icon is preselected only when at least one non-null icon was loaded;
                ' otherwise the combo stays empty.
                If cmbIcon.Properties.Items.Count > 0 Then
                    cmbIcon.SelectedIndex = 0
                End If
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub
        ''' <summary>
        ''' Builds the cabinet rights grid: one row per groupmaster group, then a full-rights row
        ''' for the current user. CreateTableSecurity runs first because the row indexes below rely
        ''' on its column order.
        ''' </summary>
        Private Sub FillGridRightCabinet()
            CreateTableSecurity()
            Dim Irow As DataRow
            Try
                objDB.cmdDataset("select * from groupmaster", dsUser, "GrMaster")
                Dim i As Integer
                For i = 0 To dsUser.Tables("GrMaster").Rows.Count - 1
                    Irow = dtRight.NewRow
                    Irow.Item(0) = dsUser.Tables("GrMaster").Rows(i).Item(0)
                    ' Group rows leave FId empty and UserId unset; only GroupId, the name in User
                    ' and the rights are filled.
                    Irow.Item(1) = ""
                    Irow.Item(3) = dsUser.Tables("GrMaster").Rows(i).Item(1)
                    Irow.Item(13) = "A"
                    ' Characters 0 to 8 of groupmaster's fourth column become List, Read, New
                    ' Version, Overwrite, Delete, Change Profile, Undo Checkout, Change Security
                    ' and Change Owner. For example, "YYNNNNNNN" gives Y for List and Read and N
                    ' for the rest. A shorter string makes Substring throw, which ends the loop
                    ' and skips the current-user row.
                    Irow.Item(4) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(0, 1)
                    Irow.Item(5) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(1, 1)
                    Irow.Item(6) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(2, 1)
                    Irow.Item(7) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(3, 1)
                    Irow.Item(8) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(4, 1)
                    Irow.Item(9) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(5, 1)
                    Irow.Item(10) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(6, 1)
                    Irow.Item(11) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(7, 1)
                    Irow.Item(12) = dsUser.Tables("GrMaster").Rows(i).Item(3).ToString.Substring(8, 1)
                    dtRight.Rows.Add(Irow)
                Next
                ' The current user is added under GR00 with all nine rights "Y" and Tag "B", the
                ' same shape the folder path uses.
                Irow = dtRight.NewRow
                Irow.Item(0) = "GR00"
                Irow.Item(1) = ""
                Irow.Item(2) = strUserId
                Irow.Item(3) = strUserName
                Irow.Item(4) = "Y"
                Irow.Item(5) = "Y"
                Irow.Item(6) = "Y"
                Irow.Item(7) = "Y"
                Irow.Item(8) = "Y"
                Irow.Item(9) = "Y"
                Irow.Item(10) = "Y"
                Irow.Item(11) = "Y"
                Irow.Item(12) = "Y"
                Irow.Item(13) = "B"
                dtRight.Rows.Add(Irow)
                ' Tables(0) is dtRight, which CreateTableSecurity put into the new dsFileright.
                gdRight.DataSource = dsFileright.Tables(0)
                ' The view sorts by group id, then by the name in the User column, so user rows
                ' under GR00 appear together.
                dtRight.DefaultView.Sort = "Groupid,User"
                ' GroupId, FId, UserId and Tag are hidden, leaving the name and the nine right
                ' columns visible.
                gvRight.Columns(0).VisibleIndex = -1
                gvRight.Columns(1).VisibleIndex = -1
                gvRight.Columns(2).VisibleIndex = -1
                gvRight.Columns(13).VisibleIndex = -1
                gvRight.Columns(3).Width = 80
                gvRight.Columns(4).Width = 35
                gvRight.Columns(5).Width = 35
                gvRight.Columns(6).Width = 70
                gvRight.Columns(7).Width = 70
                gvRight.Columns(8).Width = 50
                gvRight.Columns(9).Width = 90
                gvRight.Columns(10).Width = 90
                gvRight.Columns(11).Width = 90
                gvRight.Columns(12).Width = 90
                gvRight.Columns(3).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(4).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(5).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(6).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(7).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(8).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(9).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(10).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(11).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(12).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(13).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                ' Remove starts enabled only if the grid already reports a selected row.
                If gvRight.SelectedRowsCount > 0 Then
                    cmdRemove.Enabled = True
                Else
                    cmdRemove.Enabled = False
                End If
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            Finally
            End Try
        End Sub
        ''' <summary>
        ''' Copies every right held on the parent folder StrParentId into the grid, then adds the
        ''' current user with full rights. Entries whose id starts with "UR" become user rows under
        ''' GR00, and any other id becomes a group row.
        ''' </summary>
        Private Sub FillGridRightfolder()
            CreateTableSecurity()
            Dim drread As FbDataReader = Nothing
            Dim msd As FbDataReader = Nothing
            Dim msdGr As FbDataReader = Nothing
            Dim Irow As DataRow
            Try
                ' The outer reader only yields ids; each id is looked up again by fid and userid
                ' to get its fright string.
                msd = objDB.cmdExecuteReader("select userid,fid from folderright where fid= '" & Replace(StrParentId, "'", "''") & "'")
                While msd.Read
                    ' The id must have at least two characters, or Substring throws and the rest
                    ' of the grid, including the current-user row, is not built.
                    If msd.Item(0).substring(0, 2) = "UR" Then
                        msdGr = objDB.cmdExecuteReader("select userid,fid,userid,fright from folderright where fid= '" & Replace(StrParentId, "'", "''") & "' and userid='" & Replace(msd.Item(0).ToString, "'", "''") & "'")
                        If msdGr.Read Then
                            Irow = dtRight.NewRow
                            Irow.Item(0) = "GR00"
                            Irow.Item(1) = msdGr.Item(1)
                            Irow.Item(2) = msdGr.Item(2)
                            ' The name comes only from users with delflag '1', so the User cell of
                            ' a user without such a row is left without a name.
                            Irow.Item(3) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & Replace(msdGr.Item(0).ToString, "'", "''") & "' and delflag='1'", False)
                            Irow.Item(4) = msdGr.Item(3).ToString.Substring(0, 1)
                            Irow.Item(5) = msdGr.Item(3).ToString.Substring(1, 1)
                            Irow.Item(6) = msdGr.Item(3).ToString.Substring(2, 1)
                            Irow.Item(7) = msdGr.Item(3).ToString.Substring(3, 1)
                            Irow.Item(8) = msdGr.Item(3).ToString.Substring(4, 1)
                            Irow.Item(9) = msdGr.Item(3).ToString.Substring(5, 1)
                            Irow.Item(10) = msdGr.Item(3).ToString.Substring(6, 1)
                            Irow.Item(11) = msdGr.Item(3).ToString.Substring(7, 1)
                            Irow.Item(12) = msdGr.Item(3).ToString.Substring(8, 1)
                            Irow.Item(13) = "B"
                            ' The current user's inherited row is skipped because a full-rights
                            ' row for them is added after the loop, leaving one row per user.
                            If Irow.Item(2) <> strUserId Then
                                dtRight.Rows.Add(Irow)
                            End If
                        End If
                        msdGr.Close()
                    Else
                        ' For a group, the first column of folderright is the group id and the
                        ' third is its nine-character right string.
                        drread = objDB.cmdExecuteReader("select userid,fid,fright from folderright where fid= '" & Replace(StrParentId, "'", "''") & "' and userid='" & Replace(msd.Item(0).ToString, "'", "''") & "'")
                        If drread.Read Then
                            Irow = dtRight.NewRow
                            Irow.Item(0) = drread.Item(0)
                            Irow.Item(1) = drread.Item(1)
                            ' The group name is looked up by the outer reader's id, which equals
                            ' the userid this reader matched on.
                            Irow.Item(3) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & Replace(msd.Item(0).ToString, "'", "''") & "'", False)
                            Irow.Item(4) = drread.Item(2).ToString.Substring(0, 1)
                            Irow.Item(5) = drread.Item(2).ToString.Substring(1, 1)
                            Irow.Item(6) = drread.Item(2).ToString.Substring(2, 1)
                            Irow.Item(7) = drread.Item(2).ToString.Substring(3, 1)
                            Irow.Item(8) = drread.Item(2).ToString.Substring(4, 1)
                            Irow.Item(9) = drread.Item(2).ToString.Substring(5, 1)
                            Irow.Item(10) = drread.Item(2).ToString.Substring(6, 1)
                            Irow.Item(11) = drread.Item(2).ToString.Substring(7, 1)
                            Irow.Item(12) = drread.Item(2).ToString.Substring(8, 1)
                            ' Tag "A" marks a group row and "B" a user row, the same marking the
                            ' cabinet grid uses.
                            Irow.Item(13) = "A"
                            dtRight.Rows.Add(Irow)
                        End If
                        drread.Close()
                    End If
                End While
                ' Added after the loop so the current user always has one full-rights row, even
                ' when the parent folder has no rights recorded.
                Irow = dtRight.NewRow
                Irow.Item(0) = "GR00"
                Irow.Item(1) = ""
                Irow.Item(2) = strUserId
                Irow.Item(3) = strUserName
                Irow.Item(4) = "Y"
                Irow.Item(5) = "Y"
                Irow.Item(6) = "Y"
                Irow.Item(7) = "Y"
                Irow.Item(8) = "Y"
                Irow.Item(9) = "Y"
                Irow.Item(10) = "Y"
                Irow.Item(11) = "Y"
                Irow.Item(12) = "Y"
                Irow.Item(13) = "B"
                dtRight.Rows.Add(Irow)
                gdRight.DataSource = dsFileright.Tables(0)
                dtRight.DefaultView.Sort = "Groupid,User"
                gvRight.Columns(0).VisibleIndex = -1
                gvRight.Columns(1).VisibleIndex = -1
                gvRight.Columns(2).VisibleIndex = -1
                gvRight.Columns(13).VisibleIndex = -1
                gvRight.Columns(3).Width = 80
                gvRight.Columns(4).Width = 35
                gvRight.Columns(5).Width = 35
                gvRight.Columns(6).Width = 70
                gvRight.Columns(7).Width = 70
                gvRight.Columns(8).Width = 50
                gvRight.Columns(9).Width = 90
                gvRight.Columns(10).Width = 90
                gvRight.Columns(11).Width = 90
                gvRight.Columns(12).Width = 90
                gvRight.Columns(3).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(4).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(5).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(6).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(7).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(8).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(9).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(10).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(11).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(12).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                gvRight.Columns(13).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                If gvRight.SelectedRowsCount > 0 Then
                    cmdRemove.Enabled = True
                Else
                    cmdRemove.Enabled = False
                End If
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            Finally
                ' The outer reader is closed and objDB.fbCmd disposed whether the loop finished or
                ' threw.
                If msd IsNot Nothing Then
                    msd.Close()
                End If
                objDB.fbCmd.Dispose()
            End Try
        End Sub
        ''' <summary>
        ''' Gives dtRight its fourteen columns and adds it to a new dsFileright. Indexes 0 to 13
        ''' here are the Item indexes used by both grid fill methods. dtRight must not already hold
        ''' these columns or belong to another DataSet, or AddRange or Tables.Add throws and the
        ''' error is only logged.
        ''' </summary>
        Private Sub CreateTableSecurity()
            Try
                dsFileright = New DataSet
                ' A VB bound of 14 gives fifteen slots, and only 0 to 13 are filled. AddRange
                ' skips the Nothing entry, so the table ends up with fourteen columns.
                Dim PkFilerigt As DataColumn() = New DataColumn(14) {}
                PkFilerigt(0) = New DataColumn("GroupId", Type.GetType("System.String"))
                PkFilerigt(1) = New DataColumn("FId", Type.GetType("System.String"))
                PkFilerigt(2) = New DataColumn("UserId", Type.GetType("System.String"))
                PkFilerigt(3) = New DataColumn("User", Type.GetType("System.String"))
                PkFilerigt(4) = New DataColumn("List", Type.GetType("System.String"))
                PkFilerigt(5) = New DataColumn("Read", Type.GetType("System.String"))
                PkFilerigt(6) = New DataColumn("New Version", Type.GetType("System.String"))
                PkFilerigt(7) = New DataColumn("Overwrite", Type.GetType("System.String"))
                PkFilerigt(8) = New DataColumn("Delete", Type.GetType("System.String"))
                PkFilerigt(9) = New DataColumn("Change Profile", Type.GetType("System.String"))
                PkFilerigt(10) = New DataColumn("Undo Checkout", Type.GetType("System.String"))
                PkFilerigt(11) = New DataColumn("Change Security", Type.GetType("System.String"))
                PkFilerigt(12) = New DataColumn("Change Owner", Type.GetType("System.String"))
                PkFilerigt(13) = New DataColumn("Tag", Type.GetType("System.String"))
                ' Adding the columns before the table joins dsFileright means the grid sees the
                ' full schema when bound to Tables(0).
                dtRight.Columns.AddRange(PkFilerigt)
                dsFileright.Tables.Add(dtRight)
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            Finally
                dsFileright.Dispose()
            End Try
        End Sub
#End Region

    End Class
End Namespace
