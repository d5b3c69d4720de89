' Fills a properties dialog for a cabinet, drawer, folder or file, and the user and group lists
' beside it. FillGeneralInfo branches on the two-letter prefix of strFileFolderID: "DR" and "FD"
' items get their size from FolderSize, and drawers also get fillImageCombo; "FL" items read their
' CONTAINER row and call CheckLinkFile. All items then share fields read from the drObj field,
' which must already sit on the current item's record. DisplaySize totals sizes over the selected
' grid rows instead, and FillUserGropup loads dsUser, which cmdCancel_Click disposes. Every method
' logs its own exceptions and shows them only when MainModule.Show_Error is set.
Imports ZenriMex
Imports System.ComponentModel
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds both icon lists from the drawericon table and selects the icon for the caller's
    ''' index, which is shifted down by 21 before use: an idx of 23 selects combo position 2 and
    ''' shows imgDIcon image 2.
    ''' </summary>
    Private Sub fillImageCombo(ByVal idx As Integer)
        Try
            Dim i As Short
            imglist.Images.Clear()
            Dim dstmp As New DataSet
            ' imglist feeds the combo's large images, while imgDIcon holds the same icons for the
            ' preview box, so both are cleared and refilled in step.
            imgDIcon.Images.Clear()

            dstmp = objDB.cmdDataset("select icon from drawericon")
            For i = 0 To dstmp.Tables(0).Rows.Count - 1
                ' Rows with a null icon are skipped, but the combo item value is still the row
                ' number i, so after a skipped row an item's value and its image index no longer
                ' match.
                If Not IsDBNull(dstmp.Tables(0).Rows(i).Item("icon")) Then
                    Dim arrbyte() As Byte
                    arrbyte = dstmp.Tables(0).Rows(i).Item("icon")
                    Dim ms As New System.IO.MemoryStream(arrbyte)
                    imglist.Images.Add(Image.FromStream(ms))
                    Me.imgIcon.Properties.Items.Add(New ImageComboBoxItem(CObj(CInt(i)), imglist.Images.Count - 1))
                    ' A second MemoryStream is made rather than reusing ms, because an Image from
                    ' Image.FromStream needs its own stream for as long as the image lives.
                    imgDIcon.Images.Add(Image.FromStream(New System.IO.MemoryStream(arrbyte)))
                End If
            Next i
            Me.imgIcon.Properties.LargeImages = Me.imglist
            ' An out-of-range index after the shift throws here and lands in the Catch, so no icon
            ' is selected.
            If imgIcon.Properties.Items.Count > 0 Then
                idx = idx - 21
                Me.imgIcon.SelectedIndex = idx
                Me.pictFolfil.Image = imgDIcon.Images(idx)
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If MainModule.Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Calls the FOLDERSIZE stored procedure for strFileFolderID and writes the size and the counts
    ''' to the labels. Column 0 is read as the size, column 2 as the file count and column 1 as the
    ''' folder count.
    ''' </summary>
    Private Sub FolderSize()
        Try
            Dim ptArray As New ArrayList
            ptArray.Add("FLID")
            ptArray.Add("SIZE4")
            ptArray.Add("FDNT")
            ptArray.Add("FLNT")
            Dim pvArray As New ArrayList
            pvArray.Add(strFileFolderID.Trim)
            ' The last three values only fill the procedure's parameter slots; the results are
            ' read from the reader columns below.
            pvArray.Add(0.0)
            pvArray.Add(1)
            pvArray.Add(1)
            Dim drObj As FbDataReader
            drObj = objDB.storeProcedureReader("FOLDERSIZE", ptArray, pvArray)
            While drObj.Read
                ' The size is compared with the text "0.00", so a zero in any other format falls
                ' through to the ConvertSize branch.
                If drObj.Item(0) = "0.00" Then
                    lblbyte.Text = "0 bytes"
                    ' Shown counts are the returned values minus 1 for files and minus 2 for
                    ' folders: a result of 10 in column 2 and 4 in column 1 reads "9 Files, 2
                    ' Folders".
                    lblFileFol.Text = drObj.Item(2) - 1 & " Files, " & drObj.Item(1) - 2 & " Folders"
                Else
                    lblbyte.Text = ConvertSize(drObj.Item(0)).ToString & "  (" & (drObj.Item(0)).ToString & "  bytes)"
                    lblFileFol.Text = drObj.Item(2) - 1 & " Files, " & drObj.Item(1) - 2 & " Folders"
                End If
            End While
            drObj.Close()
            ' The shared command on objDB is disposed once the reader is closed, the same order
            ' used after every FOLDERSIZE call in this class.
            objDB.fbCmd.Dispose()
        Catch e As Exception
            MainModule.WriteLog(e.ToString)
            If MainModule.Show_Error Then
                MsgBox(e.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Fills the General tab. The prefix of strFileFolderID chooses between the container and file
    ''' branches, and the shared fields after them are then read from drObj.
    ''' </summary>
    Private Sub FillGeneralInfo()
        Try
            Dim fileext As String
            fileext = strFileFolderID.Substring(0, 2)
            Dim drReader As FbDataReader
            Dim StrValue() As String
            If fileext = "DR" OrElse fileext = "FD" Then
                '  Size of drawer and folder
                Call FolderSize()
                ' The owner's name comes from a nested select through folderstructure and only
                ' matches users whose delflag is '1'. strOwner keeps the raw owner id for later
                ' use.
                lblOwn.Text = objDB.cmdExecuteScalar("select username from usermaster where userid=(select ownerid from folderstructure where folderid= '" & Replace(strFileFolderID, "'", "''") & "') and delflag='1'", False)
                strOwner = objDB.cmdExecuteScalar("select ownerid from folderstructure where folderid= '" & Replace(strFileFolderID, "'", "''") & "'", False)
                ' This test checks drObj's ID, not strFileFolderID, so the two are expected to
                ' carry the same prefix.
                If drObj.Item("ID").ToString.Substring(0, 2) = "DR" Then
                    StrValue = MainModule.GetPath(strFileFolderID, "N").Split(">"c)
                    lblChOut.Text = "Change Icon:"
                    imgIcon.Visible = True
                    lblCkOut.Visible = False
                    ' StrValue(1) is the second segment of the ">"-separated path from GetPath. A
                    ' path with no ">" throws here.
                    lblLoc.Text = StrValue(1)
                    lblFile.Text = "Cabinet"

                    Dim indx As Integer
                    ' The drawer's icon index comes from the grid's Icon cell when the dialog was
                    ' opened from the grid, and from the tree node's StateImageIndex otherwise.
                    If blnClickOnGrid Then
                        indx = CInt(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Icon"))
                        fillImageCombo(indx)
                    Else
                        indx = objMain.trvExplorer.FocusedNode.StateImageIndex
                        fillImageCombo(indx)
                    End If

                ElseIf drObj.Item("ID").ToString.Substring(0, 2) = "FD" Then
                    If IsCheckOut(drObj.Item("ID")) Then
                        txtName.Properties.ReadOnly = True
                    End If

                    StrValue = MainModule.GetPath(drObj.Item("ID"), "N").Split(">"c)
                    lblLoc.Text = StrValue(1)
                    ' Folders show image 0 of imgDIcon, so that list must already hold an image
                    ' when this runs.
                    pictFolfil.Image = imgDIcon.Images(0)
                End If

            ElseIf fileext = "FL" Then
                ' Reads the file's own row from CONTAINER. The dates, size, checkout flag and
                ' version fields it returns take the place of the folder size lookup.
                drReader = objDB.cmdExecuteReader("Select FILECREATEDDATE,FILEMODIFIEDDATE,FILEACCESSEDDATE,FILESIZE,OWNERID,CHECKOUTFLG," _
                & "VERSIONNOTE,VERSIONOWNER FROM CONTAINER  WHERE (FILEID ='" & Replace(strFileFolderID.Trim, "'", "''") & "')")
                While drReader.Read
                    lblmod.Text = drReader.Item("FILEMODIFIEDDATE")
                    lblacd.Text = drReader.Item("FILEACCESSEDDATE")

                    lblbyte.Text = ConvertSize(drReader.Item("FILESIZE")).ToString & "  (" & (drReader.Item("FILESIZE")).ToString & "  bytes)"

                    strOwner = drReader.Item("OWNERID")
                    ' A checked-out file (CHECKOUTFLG "1") cannot be renamed.
                    If drReader.Item("CHECKOUTFLG") = "1" Then
                        txtName.Properties.ReadOnly = True
                    End If
                    If IsDBNull(drReader.Item("VERSIONNOTE")) Then
                        txtVer.Text = ""
                    Else
                        txtVer.Text = drReader.Item("VERSIONNOTE")
                    End If
                    strVersionOwner = drReader.Item("VERSIONOWNER")
                    Dim drOwner As FbDataReader
                    ' A second reader is opened inside the outer loop to turn the owner id into a
                    ' user name, again limited to delflag '1'.
                    drOwner = objDB.cmdExecuteReader("Select USERID,USERNAME FROM USERMASTER WHERE (USERID ='" & Replace(strOwner.Trim, "'", "''") & "') and delflag='1'")
                    While drOwner.Read
                        lblOwn.Text = drOwner.Item("USERNAME")
                    End While
                    drOwner.Close()
                End While
                drReader.Close()
                objDB.fbCmd.Dispose()
                StrValue = MainModule.GetPath(drObj.Item("ID"), "N").Split(">"c)
                lblLoc.Text = StrValue(1)
                Dim objGetIcon As New clsGetIcon
                ' InStr returns a position, so any dot counts as true. The extension taken from
                ' the last dot keeps the dot, e.g. "report.pdf" gives ".pdf" for the default-icon
                ' lookup.
                If InStr(drObj.Item("Name"), ".") Then
                    imgDIcon.Images.Add(objGetIcon.GetDefaultIcon(drObj.Item("Name").Substring(drObj.Item("Name").LastIndexOf(".")), 0, False).ToBitmap)
                Else
                    imgDIcon.Images.Add(objGetIcon.GetDefaultIcon("Dirgh", 0, False).ToBitmap)
                End If
                ' Index 2 is the icon just added only when imgDIcon held exactly two images before
                ' this call.
                pictFolfil.Image = imgDIcon.Images(2)
                Call CheckLinkFile()
            End If
            ' Overwrites the location set in each branch above with the same segment under a fixed
            ' root prefix. Every branch must set StrValue, or this line throws.
            lblLoc.Text = "Melranex\" & StrValue(1)
            txtName.Text = drObj.Item("Name")
            ' strOldObjectName keeps the name as loaded so that a later rename can be compared
            ' with it.
            strOldObjectName = drObj.Item("Name")
            strFileName = txtName.Text.Trim

            If drObj.Item("ID").substring(0, 2) = "FL" Then
                ' Shortcut files (.LNK in any case) hide tabs 1 to 3 and reuse the version box as
                ' a read-only Target field showing the linked item's path. Tag "1" marks that
                ' mode.
                If System.IO.Path.GetExtension(drObj.Item("Name")).ToUpper = ".LNK" Then
                    tabctrlNew.TabPages(1).PageVisible = False
                    tabctrlNew.TabPages(2).PageVisible = False
                    tabctrlNew.TabPages(3).PageVisible = False
                    lblVersion.Text = "Target:"
                    lblVersion.Tag = "1"
                    txtVer.Properties.ReadOnly = True
                    StrValue = MainModule.GetPath(drObj.Item("LinkTo"), "N").Split(">"c)
                    txtVer.Text = "Melranex\" & StrValue(1)
                    cmdOwn.Enabled = False
                End If
            End If
            If Not IsDBNull(drObj.Item("Description")) Then
                txtDescr.Text = drObj.Item("Description")
            Else
                txtDescr.Text = ""
            End If

            lblCrt.Text = drObj.Item("Created Date")
            lblmod.Text = drObj.Item("Modified Date")
            lblmod.Visible = True
            lblacd.Text = drObj.Item("Accessed Date")
            lblacd.Visible = True
            ' The Check Out column holds a user id. It is resolved to a name without the delflag
            ' filter, so a deleted user's name still shows.
            If IsDBNull(drObj.Item("Check Out")) Then
                lblCkOut.Text = ""
            Else
                drReader = objDB.cmdExecuteReader("Select USERID,USERNAME FROM USERMASTER WHERE (USERID ='" & Replace(CStr(drObj.Item("Check Out")), "'", "''") & "')")
                While drReader.Read
                    lblCkOut.Text = drReader.Item("USERNAME")
                End While
                drReader.Close()
            End If

            ' Without write right, the name and description are locked. The version note stays
            ' editable only for its version owner, and strVersionOwner is set only in the file
            ' branch above.
            If Not FileFolderRight(strFileFolderID, RIGHT.FWRITE, Nothing) Then
                txtName.Properties.ReadOnly = True
                txtDescr.Properties.ReadOnly = True
                If strVersionOwner.Trim = strUserId.Trim Then
                    txtVer.Properties.ReadOnly = False
                Else
                    txtVer.Properties.ReadOnly = True
                End If

            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If MainModule.Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows the hkLinkTo link only when at least one CONTAINER row has a LinkTo equal to this
    ''' file's id, meaning some shortcut targets it.
    ''' </summary>
    Private Sub CheckLinkFile()
        Try
            If objDB.cmdExecuteScalar("Select count(LinkTo) FROM CONTAINER  WHERE (LinkTo ='" & Replace(strFileFolderID.Trim, "'", "''") & "')", False) > 0 Then
                hkLinkTo.Visible = True
            Else
                hkLinkTo.Visible = False
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If MainModule.Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Totals size, file count and folder count over every selected row of the active grid view and
    ''' writes them to the same labels FolderSize uses.
    ''' </summary>
    Private Sub DisplaySize()
        Try
            Dim ptArray As ArrayList
            Dim pvArray As ArrayList
            Dim DrFoCabdrFolCab As FbDataReader
            Dim FoConid, i As Integer
            Dim intFolders As Integer
            Dim strConid As String
            Dim ConFiSize As Double
            Dim intRowArray() As Integer
            intRowArray = objMain.gvActiveView.GetSelectedRows()
            For i = 0 To objMain.gvActiveView.SelectedRowsCount - 1
                ' DoEvents keeps the form responsive between the per-row database calls when many
                ' rows are selected.
                Application.DoEvents()
                If Not IsDBNull(objMain.gvActiveView.GetRowCellValue(intRowArray(i), "Path")) Then
                    strConid = objMain.gvActiveView.GetRowCellValue(intRowArray(i), "Path")
                    ' Paths longer than 10 characters are taken to end in an id after the last
                    ' "\". Shorter values are used whole as the id.
                    If strConid.Length > 10 Then
                        strConid = strConid.Substring(strConid.LastIndexOf("\") + 1)
                        If strConid.StartsWith("FL") Then
                            Dim size As Long
                            size = objDB.cmdExecuteScalar("Select FILESIZE FROM CONTAINER WHERE FILEID ='" & Replace(strConid.Trim, "'", "''") & "' ", False)
                            ' A file adds its FILESIZE and counts as one file.
                            ConFiSize = ConFiSize + size
                            FoConid = FoConid + 1
                        Else
                            ptArray = New ArrayList
                            ptArray.Add("FLID")
                            ptArray.Add("SIZE4")
                            ptArray.Add("FDNT")
                            ptArray.Add("FLNT")
                            pvArray = New ArrayList
                            pvArray.Add(strConid.Trim)
                            pvArray.Add(0.0)
                            pvArray.Add(1)
                            pvArray.Add(1)
                            DrFoCabdrFolCab = objDB.storeProcedureReader("FOLDERSIZE", ptArray, pvArray)
                            While DrFoCabdrFolCab.Read
                                ConFiSize = ConFiSize + DrFoCabdrFolCab.Item(0)
                                ' Folder totals add column 2 minus 1 to the file count and column
                                ' 1 minus 1 net to the folder count. For example, a 100-byte file
                                ' plus a folder returning size 500, column 2 = 4 and column 1 = 3
                                ' gives 600 bytes, "4 Files, 2 Folders".
                                FoConid = FoConid + DrFoCabdrFolCab.Item(2) - 1
                                intFolders = intFolders + DrFoCabdrFolCab.Item(1) - 2 + 1
                            End While
                            DrFoCabdrFolCab.Close()
                            objDB.fbCmd.Dispose()
                        End If
                    Else
                        If strConid.StartsWith("FL") Then
                            Dim size As Long
                            size = objDB.cmdExecuteScalar("Select FILESIZE FROM CONTAINER WHERE FILEID ='" & Replace(strConid.Trim, "'", "''") & "' ", False)
                            ConFiSize = ConFiSize + size
                            FoConid = FoConid + 1
                        ElseIf strConid.StartsWith("DR") Then
                            Dim strDR As String
                            ' A drawer id is first mapped to its FOLDERID in the Drawer table,
                            ' because FOLDERSIZE is called with that folder id here.
                            strDR = objDB.cmdExecuteScalar("Select FOLDERID from Drawer where DRAWERID= '" & Replace(strConid, "'", "''") & "' ", False)
                            ptArray = New ArrayList
                            ptArray.Add("FLID")
                            ptArray.Add("SIZE4")
                            ptArray.Add("FDNT")
                            ptArray.Add("FLNT")
                            pvArray = New ArrayList
                            pvArray.Add(strDR)
                            pvArray.Add(0.0)
                            pvArray.Add(1)
                            pvArray.Add(1)
                            DrFoCabdrFolCab = objDB.storeProcedureReader("FOLDERSIZE", ptArray, pvArray)
                            While DrFoCabdrFolCab.Read
                                ConFiSize = ConFiSize + DrFoCabdrFolCab.Item(0)
                                FoConid = FoConid + DrFoCabdrFolCab.Item(2) - 1
                                intFolders = intFolders + DrFoCabdrFolCab.Item(1) - 2 + 1
                            End While
                            DrFoCabdrFolCab.Close()
                            objDB.fbCmd.Dispose()
                        Else
                            ptArray = New ArrayList
                            ptArray.Add("FLID")
                            ptArray.Add("SIZE4")
                            ptArray.Add("FDNT")
                            ptArray.Add("FLNT")
                            pvArray = New ArrayList
                            pvArray.Add(strConid.Trim)
                            pvArray.Add(0.0)
                            pvArray.Add(1)
                            pvArray.Add(1)
                            DrFoCabdrFolCab = objDB.storeProcedureReader("FOLDERSIZE", ptArray, pvArray)
                            While DrFoCabdrFolCab.Read
                                ConFiSize = ConFiSize + DrFoCabdrFolCab.Item(0)
                                FoConid = FoConid + DrFoCabdrFolCab.Item(2) - 1
                                intFolders = intFolders + DrFoCabdrFolCab.Item(1) - 2 + 1
                            End While
                            DrFoCabdrFolCab.Close()
                            objDB.fbCmd.Dispose()

                        End If
                    End If

                End If
            Next i

            lblbyte.Text = ConvertSize(ConFiSize).ToString & "  (" & ConFiSize.ToString & "  bytes)"
            lblFileFol.Text = CStr(FoConid) & " Files, " & CStr(intFolders) & " Folders"
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The form is closed before dsUser is disposed. The dataset is not used again once the dialog
    ''' is gone.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
            dsUser.Dispose()
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lists the users and groups that have no entry yet in tableName for this item, binds them to
    ''' the two list boxes, and records their ids in StrDelete.
    ''' </summary>
    Private Sub FillUserGropup()
        Try
            Dim i As Integer
            ' Leaves out user 'UR0001' and users whose delflag is not '1', and sorts by name.
            objDB.cmdDataset("select userid,username from usermaster where userid not in (select userid from " & tableName & " where fid='" & Replace(strFileFolderID, "'", "''") & "') and userid <> 'UR0001' and delflag='1' order by username", dsUser, "User")
            ilbxUser.DataSource = dsUser.Tables("User").DefaultView
            ilbxUser.DisplayMember = dsUser.Tables("User").Columns(1).Caption
            ilbxUser.ValueMember = dsUser.Tables("User").Columns(0).Caption
            For i = 0 To dsUser.Tables("User").Rows.Count - 1
                ' Each user id is appended with a trailing "," so StrDelete ends up as a
                ' comma-separated list of the offered ids.
                StrDelete = StrDelete & dsUser.Tables("User").Rows(i).Item(0) & ","
            Next i
            If ilbxUser.ItemCount > 0 Then
                ' blnClickUser records whether any user was offered.
                blnClickUser = True
            Else
                blnClickUser = False
            End If
            ' A computed column with the constant expression "0" gives every user row image 0.
            ' Groups get "1" below, so the two kinds are told apart by icon.
            dsUser.Tables("User").Columns.Add("Icon", System.Type.GetType("System.String"), "0")
            Me.ilbxUser.ImageIndexMember = "Icon"

            ' Group ids are also matched against tableName's userid column, so that column holds
            ' both user and group ids.
            objDB.cmdDataset("select groupid,groupname from groupmaster where groupid not in (select userid from " & tableName & " where fid='" & Replace(strFileFolderID, "'", "''") & "') order by groupname", dsUser, "Groupmaster")
            ilbxGroup.DataSource = dsUser.Tables("Groupmaster").DefaultView
            ilbxGroup.DisplayMember = dsUser.Tables("Groupmaster").Columns(1).Caption
            ilbxGroup.ValueMember = dsUser.Tables("Groupmaster").Columns(0).Caption
            For i = 0 To dsUser.Tables("Groupmaster").Rows.Count - 1
                ' Group ids are appended with two spaces before the comma, unlike user ids.
                StrDelete = StrDelete & dsUser.Tables("Groupmaster").Rows(i).Item(0) & "  ,"
            Next i
            dsUser.Tables("Groupmaster").Columns.Add("Icon", System.Type.GetType("System.String"), "1")
            Me.ilbxGroup.ImageIndexMember = "Icon"
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString)
            End If

        Finally
        End Try

    End Sub

End Class
End Namespace
