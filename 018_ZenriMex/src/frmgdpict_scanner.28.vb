' Drives the batch and simple scan-profile panels of the scanner form. Choosing a folder in the
' batch tree, or in the vault dialog for the simple panel, updates the shared strfolderid and
' reloads the section lookup and profile lookup data. Edits to the profile fields are then written
' for the selected scanned documents through profpropbat or PropProfSim. The flags blnupdating and
' blntrvfilling let focus and value changes made in code pass without rights checks or
' write-backs. The helpers at the end build default document names from a prefix/suffix format, a
' date pattern and a running counter.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon
Imports OpenVault

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"

#End Region

#Region "Controls"

#End Region

#Region "Scan Batch Methods and functions"


    ''' <summary>
    ''' Accepts either a plain folder ID or a backslash tree path. For a path, the first ten
    ''' characters of the last segment are used as the folder ID and type-0 sections are queried. If
    ''' none are found, the first ten characters of the parent segment are used and type-1 sections
    ''' are queried. For example, "AAAAAAAAAA01\BBBBBBBBBB02" first tries "BBBBBBBBBB", then
    ''' "AAAAAAAAAA".
    ''' </summary>
    Private Sub GetSection_Batch(ByVal sectionid As String)
        Try
            ' Columns are cleared first so that repeated calls do not stack duplicate lookup
            ' columns, including on the early exit below.
            lkpBatSection.Properties.Columns.Clear()
            Dim dssec As DataSet
            Dim tempfolderid As String
            If sectionid.Contains("\") Then
                ' Segments shorter than ten characters make Substring throw, which lands in the
                ' Catch below with the lookup already cleared.
                tempfolderid = System.IO.Path.GetFileName(sectionid).ToString.Substring(0, 10)
                ' Single quotes are doubled so the ID stays inside the SQL string literal.
                dssec = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='" & tempfolderid.Replace("'", "''") & "' AND SECTYPE = 0 ORDER BY S.ORDERID")
                If dssec.Tables(0).Rows.Count = 0 Then
                    tempfolderid = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(sectionid)).ToString.Substring(0, 10)
                    dssec = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='" & tempfolderid.Replace("'", "''") & "' AND SECTYPE = 1 ORDER BY S.ORDERID")
                End If
            Else
                dssec = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='" & sectionid.Replace("'", "''") & "' AND SECTYPE = 0 ORDER BY S.ORDERID")
            End If
            ' A folder without sections disables the lookup and drops its data source, so no stale
            ' sections from the previous folder remain selectable.
            If dssec.Tables(0).Rows.Count = 0 Then
                lkpBatSection.Enabled = False
                lkpBatSection.Properties.DataSource = Nothing
                Exit Sub
            Else
                lkpBatSection.Enabled = True
            End If

            ' A blank first row (empty name and ID, default flag 0) lets the user choose no
            ' section. AcceptChanges marks it as unchanged so it is not treated as a pending edit
            ' of the table.
            Dim drnewrow As DataRow = dssec.Tables(0).NewRow
            drnewrow.Item(0) = ""
            drnewrow.Item(1) = ""
            drnewrow.Item(2) = 0
            dssec.Tables(0).Rows.InsertAt(drnewrow, 0)
            dssec.Tables(0).AcceptChanges()
            lkpBatSection.Properties.DataSource = dssec.Tables(0)
            ' Columns are added in query order: name, ID, default flag. The index-based captions
            ' below depend on that order. Only the name stays visible, while the ID serves as the
            ' value member.
            lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(dssec.Tables(0).Columns(0).ToString))
            lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(dssec.Tables(0).Columns(1).ToString))
            lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(dssec.Tables(0).Columns(2).ToString))
            lkpBatSection.Properties.DisplayMember = dssec.Tables(0).Columns(0).ToString
            lkpBatSection.Properties.ValueMember = dssec.Tables(0).Columns(1).ToString
            lkpBatSection.Properties.Columns(0).Caption = My.Resources.Section_Cap_Name
            lkpBatSection.Properties.Columns(1).Caption = My.Resources.Section_Cap_ID
            lkpBatSection.Properties.Columns(2).Caption = My.Resources.Default_Text
            lkpBatSection.Properties.Columns(dssec.Tables(0).Columns(1).ToString).Visible = False
            lkpBatSection.Properties.Columns(dssec.Tables(0).Columns(2).ToString).Visible = False
            lkpBatSection.Properties.DropDownRows = 5
            ' When no section is already chosen, the name of the first row whose default flag is 1
            ' is taken. Exit For keeps only the first match, and with no match section stays
            ' empty.
            If section = "" Then
                Dim defaultSection As Object = From x In dssec.Tables(0) Where x.Item(2) = 1 Select x.Item(0)
                For Each tmpvar As String In defaultSection
                    section = tmpvar
                    Exit For
                Next
            End If
            lkpBatSection.EditValue = section.Trim
        Catch ex As Exception
            ' Errors are logged and shown only when show_error is set. The lookup is left in
            ' whatever state it had reached.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region


#Region "Treeview methods"


    ''' <summary>
    ''' Refits the first column to the nodes still visible after a collapse, so the width no longer
    ''' accounts for hidden children.
    ''' </summary>
    Private Sub trvBatLocation_AfterCollapse(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs)
        Try
            trvBatLocation.BestFitVisibleOnly = True
            trvBatLocation.Columns(0).BestFit()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads children lazily, only when the node has none yet. Once filled, FirstNode is no longer
    ''' Nothing, so later expands do not reload. Root nodes are filled by Filldrawer_Batch and
    ''' deeper nodes by FillFolder_Batch.
    ''' </summary>
    Private Sub trvBatLocation_BeforeExpand(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs)
        Try
            If DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node.FirstNode Is Nothing Then
                If DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node.Level = 0 Then
                    Filldrawer_Batch(DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node)
                Else
                    FillFolder_Batch(DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Works out the folder ID for the new node. For a backslash path it is the first ten
    ''' characters of the last segment. For the "DV" node it is the current strfolderid. Otherwise
    ''' it is the PATH value itself. It then reloads sections and profile lookup data only when the
    ''' user holds the new-file right there.
    ''' </summary>
    Private Sub trvBatLocation_FocusedNodeChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs)
        Dim tmpvar As New ArrayList
        Try
            If blnupdating = True Then Exit Sub
            If DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node("PATH") = "" Then Exit Sub
            Dim foldervalue As String
            If DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node("PATH").ToString.Contains("\") Then
                foldervalue = System.IO.Path.GetFileName(DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node("PATH")).ToString.Substring(0, 10)
            ElseIf trvBatLocation.FocusedNode("PATH") = "DV" Then
                foldervalue = strfolderid
            Else
                foldervalue = DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node("PATH")
            End If

            ' This check comes after the folder ID is computed, but it exits before anything is
            ' applied. Focus moves made by setTreeFocusOnDV and setTreeFocusNode therefore skip
            ' the rights check and the reloads.
            If blntrvfilling = True Then Exit Sub
            If FileFolderRight(DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node("SEID"), DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node("OWNERID"), MainModule.RIGHT.NEWFILE, Nothing, Nothing) = True Then

                If DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node("PATH").ToString <> "" Then

                    ' GetSection_Batch receives the raw PATH and splits it itself. strfolderid is
                    ' updated afterwards, and must be set before GetLookupData reads it.
                    GetSection_Batch(DirectCast(e, DevExpress.XtraTreeList.NodeEventArgs).Node("PATH"))
                    strfolderid = foldervalue
                    profpropbat.GetLookupData(strfolderid, False, False)
                End If
            Else

                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Without the right, focus is returned to the "DV" node both immediately and again
                ' through BeginInvoke. The queued call runs after the current focus-change event
                ' has finished, in case the tree reapplies the refused node.
                Me.BeginInvoke(New MethodInvoker(AddressOf setTreeFocusOnDV))
                setTreeFocusOnDV()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub setTreeFocusOnDV()
        Try
            ' Raising blntrvfilling makes the resulting FocusedNodeChanged return early, so the
            ' "DV" node triggers no rights prompt. Finally lowers it even on error.
            blntrvfilling = True
            trvBatLocation.FocusedNode = trvBatLocation.FindNodeByFieldValue("PATH", "DV")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            blntrvfilling = False
        End Try
    End Sub

    ''' <summary>
    ''' Walks the path prefix by prefix: "A\B\C" tries "A", then "A\B", then "A\B\C", and focuses
    ''' each node that is found, opening it so that its folders are read for the next prefix. A
    ''' missing prefix moves focus to the next node. On the last segment, the full path is looked up
    ''' again.
    ''' </summary>
    Private Sub setTreeFocusNode(ByVal Strnode As String)
        Try
            If Strnode = "" Then Exit Sub
            ' Held for the whole walk so that each intermediate focus change skips the rights
            ' check and section reloads in FocusedNodeChanged.
            blntrvfilling = True
            If Strnode.Contains("\") Then
                Dim arrvar As String() = Strnode.Split("\")
                Dim strpath As String
                For i As Integer = 0 To arrvar.Count - 1
                    If i = 0 Then
                        strpath = arrvar(i)
                    Else
                        strpath = strpath & "\" & arrvar(i).ToString
                    End If
                    Dim objnode As DevExpress.XtraTreeList.Nodes.TreeListNode
                    objnode = trvBatLocation.FindNodeByFieldValue("PATH", strpath)

                    If objnode Is Nothing Then
                        trvBatLocation.MoveNext()
                        If i = arrvar.Count - 1 Then
                            If trvBatLocation.FocusedNode("PATH") <> strpath Then
                                Dim objnode1 As DevExpress.XtraTreeList.Nodes.TreeListNode
                                objnode1 = trvBatLocation.FindNodeByFieldValue("PATH", strpath)
                                trvBatLocation.FocusedNode = objnode1
                            End If
                        End If
                    Else
                        trvBatLocation.FocusedNode = objnode
                        ' Expanding fires BeforeExpand, which fills the node's children, so the
                        ' next, longer prefix can be found on the following pass.
                        objnode.Expanded = True
                    End If
                Next
            Else
                ' A path without backslashes is a single lookup with no expansion.
                trvBatLocation.FocusedNode = trvBatLocation.FindNodeByFieldValue("PATH", Strnode)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            blntrvfilling = False
        End Try
    End Sub

#End Region


#Region "Scan Profile Routines"

    ''' <summary>
    ''' Applies the batch location, section and description to many documents at once. The location
    ''' is strfolderid when the "DV" node is focused, or the node's PATH otherwise. When the button
    ''' shows its first resource text, every row of the MASTER scan table is updated. Otherwise only
    ''' the documents selected in the viewer are updated.
    ''' </summary>
    Private Sub btnApplyToAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyToAll.Click
        Try
            Dim strlocation As String
            If trvBatLocation.FocusedNode("PATH") = "DV" Then
                strlocation = strfolderid
            Else
                strlocation = trvBatLocation.FocusedNode("PATH")
            End If
            If btnApplyToAll.Text.Trim = My.Resources.Scanner_btnApplyToAll_Text1 Then
                For Each drrw As DataRow In dsscan.Tables("MASTER").Rows
                    ' Each document keeps its own name: the first non-empty NAME in FILEDETAILS
                    ' with the same DOCID.
                    Dim tmpname As Object = From x In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where x.Item("DOCID") = drrw.Item("DOCID") AndAlso x.Item("NAME") <> "" Select x.Item("NAME")
                    Dim flDocName As String
                    For Each tmpvar As String In tmpname
                        flDocName = tmpvar
                        Exit For
                    Next
                    profpropbat.setFiledetailsprofiledata(drrw.Item("DOCID"), flDocName, strlocation, lkpBatSection.EditValue, txtBatDesc.EditValue, "", ProfileProperty.ProfileProperty.OCRProf.None, "")
                Next

            Else
                For Each drDoc As DVImageViewer.DVViewer.DocDetails In dvScan.GetSelectedDocInfo
                    Dim tmpname As Object = From x In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where x.Item("DOCID") = drDoc.DocId AndAlso x.Item("NAME") <> "" Select x.Item("NAME")
                    Dim flDocName As String
                    For Each tmpvar As String In tmpname
                        flDocName = tmpvar
                        Exit For
                    Next
                    profpropbat.setFiledetailsprofiledata(drDoc.DocId, flDocName, strlocation, lkpBatSection.EditValue, txtBatDesc.EditValue, "", ProfileProperty.ProfileProperty.OCRProf.None, "")
                Next

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub txtSimFlNm_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Acts only while blnscanProf is set, and only on the first selected document. It writes all
    ''' simple-panel fields together, with strfolderid as the location and unreadable characters
    ''' stripped from the name and description.
    ''' </summary>
    Private Sub lkpSimSection_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkpSimSection.EditValueChanged
        Dim arrSelDocs As New ArrayList
        Try

            If blnscanProf = True Then
                arrSelDocs = dvScan.GetSelectedDocInfo
                If arrSelDocs.Count > 0 Then
                    Dim selDoc As DVImageViewer.DVViewer.DocDetails = CType(arrSelDocs(0), DVImageViewer.DVViewer.DocDetails)
                    PropProfSim.setFiledetailsprofiledata(selDoc.DocId, RemoveUnreadablechrs(txtSimFlNm.Text), strfolderid, lkpSimSection.EditValue, RemoveUnreadablechrs(txtSimDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.None, "")

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same full write as lkpSimSection_EditValueChanged, using the current
    ''' simple-panel values.
    ''' </summary>
    Private Sub txtSimDesc_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim arrSelDocs As New ArrayList
        Try

            If blnscanProf = True Then
                arrSelDocs = dvScan.GetSelectedDocInfo
                If arrSelDocs.Count > 0 Then
                    Dim selDoc As DVImageViewer.DVViewer.DocDetails = CType(arrSelDocs(0), DVImageViewer.DVViewer.DocDetails)
                    PropProfSim.setFiledetailsprofiledata(selDoc.DocId, RemoveUnreadablechrs(txtSimFlNm.Text), strfolderid, lkpSimSection.EditValue, RemoveUnreadablechrs(txtSimDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.None, "")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same full write as the section handler whenever the save-at edit's value
    ''' changes.
    ''' </summary>
    Private Sub btnSimSaveAt_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSimSaveAt.EditValueChanged
        Dim arrSelDocs As New ArrayList
        Try

            If blnscanProf = True Then
                arrSelDocs = dvScan.GetSelectedDocInfo
                If arrSelDocs.Count > 0 Then
                    Dim selDoc As DVImageViewer.DVViewer.DocDetails = CType(arrSelDocs(0), DVImageViewer.DVViewer.DocDetails)
                    PropProfSim.setFiledetailsprofiledata(selDoc.DocId, RemoveUnreadablechrs(txtSimFlNm.Text), strfolderid, lkpSimSection.EditValue, RemoveUnreadablechrs(txtSimDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.None, "")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a target folder in the vault dialog, opened at the last segment of
    ''' strfolderid. The chosen folder must exist and grant the new-file right before anything is
    ''' changed. Each failure shows a warning and leaves strfolderid as it was.
    ''' </summary>
    Private Sub btnSimSaveAt_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnSimSaveAt.ButtonClick
        Try
            frmOpVault = New frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, frmOpenvault.OpenVaultCallFrom.None)
            frmOpVault.DefaultLocation = System.IO.Path.GetFileName(strfolderid)
            If frmOpVault.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim strFolName As String = CType(frmOpVault.arrIDPath(0), String)
                strFolName = strFolName.Substring(strFolName.LastIndexOf("\") + 1)
                If IsFileFolderExist(strFolName) Then
                    If FileFolderRight(frmOpVault.SecurityID, frmOpVault.OwnerID, MainModule.RIGHT.NEWFILE, Nothing, Nothing) = True Then
                        ' The display path drops its first segment: "Root\Sub\Folder" becomes
                        ' "Sub\Folder".
                        strsaveto = frmOpVault.arrNamePath(0).ToString.Substring(frmOpVault.arrNamePath(0).ToString.IndexOf("\") + 1)
                        strfolderid = frmOpVault.arrIDPath(0).ToString
                        ' A leading backslash is removed so strfolderid keeps the form the lookups
                        ' are given elsewhere.
                        If strfolderid.StartsWith("\") Then
                            strfolderid = strfolderid.Substring(1, strfolderid.Length - 1)
                        End If
                        btnSimSaveAt.Text = strsaveto
                        ' Runs after strfolderid and the button text are updated, so the profile
                        ' lookup data and then the simple-panel sections load for the new folder.
                        PropProfSim.GetLookupData(strfolderid, False, False)
                        fillsectionsim()

                        CType(frmOpVault, Form).Dispose()
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    XtraMessageBox.Show(Message("A103"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            If frmOpVault IsNot Nothing Then CType(frmOpVault, Form).Dispose()
        End Try
    End Sub

#End Region

#Region "Batch Profile Properties"


    Private Sub txtBatFileName_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBatName.EditValueChanged
    End Sub

    ''' <summary>
    ''' blnupdating suppresses the write while fields are filled in code. Otherwise the first
    ''' selected document gets the batch name, section and description, with the location chosen as
    ''' in btnApplyToAll.
    ''' </summary>
    Private Sub txtBatDesc_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBatDesc.EditValueChanged
        Dim arrSelDocs As New ArrayList
        Try
            If blnupdating = True Then Exit Sub
            If blnscanProf = True Then
                arrSelDocs = dvScan.GetSelectedDocInfo
                If arrSelDocs.Count > 0 Then
                    Dim selDoc As DVImageViewer.DVViewer.DocDetails = CType(arrSelDocs(0), DVImageViewer.DVViewer.DocDetails)
                    Dim strlocation As String
                    If trvBatLocation.FocusedNode("PATH") = "DV" Then
                        strlocation = strfolderid
                    Else
                        strlocation = trvBatLocation.FocusedNode("PATH")
                    End If
                    profpropbat.setFiledetailsprofiledata(selDoc.DocId, RemoveUnreadablechrs(txtBatName.Text), strlocation, lkpBatSection.EditValue, RemoveUnreadablechrs(txtBatDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.None, "")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "FileNameFormat"

    ''' <summary>
    ''' Maps idateformat to a pattern for the current moment. Formats 0–3 give the date only.
    ''' Formats 4–7 add the time with an AM/PM designator: 4 and 6 use an unpadded hour, 5 and 7 a
    ''' two-digit hour. Any other value falls back to format 0. Month names and the designator
    ''' follow the current culture.
    ''' </summary>
    Private Function setdate() As String
        Try
            Select Case idateformat
                Case 0
                    Return DateTime.Now.ToString("MM-dd-yy")
                Case 1
                    Return DateTime.Now.ToString("dd-MMM-yy")
                Case 2
                    Return DateTime.Now.ToString("yy-MM-dd")
                Case 3
                    Return DateTime.Now.ToString("MM-dd-yyyy")
                Case 4
                    Return DateTime.Now.ToString("MM-dd-yy_h.mm.ss tt")
                Case 5
                    Return DateTime.Now.ToString("dd-MMM-yy_hh.mm.ss tt")
                Case 6
                    Return DateTime.Now.ToString("yy-MM-dd_h.mm.ss tt")
                Case 7
                    Return DateTime.Now.ToString("MM-dd-yyyy_hh.mm.ss tt")
                Case Else
                    Return DateTime.Now.ToString("MM-dd-yy")
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Fills strDefFileNm as a composite format, with {0} as the prefix and {1} as the suffix.
    ''' Prefix modes 1–4 give the date, the counter sum, the user name and the machine name. Suffix
    ''' modes 0–3 give the date, the padded counter, the user name and the machine name. A mode
    ''' outside these ranges leaves its part empty.
    ''' </summary>
    Private Function setFileName() As String
        Try
            Dim strPrefix As String = ""
            Dim strSuffix As String = ""
            Dim strDt As String = String.Empty
            Dim strNum As String = String.Empty
            Dim strNum1 As String = String.Empty
            If iprefix = 0 Then
                strPrefix = ""
            ElseIf iprefix = 1 Then
                strPrefix = setdate()
            ElseIf iprefix = 2 Then
                ' The prefix counter is iflnmcntr + iDocucnt as is, without the zero padding used
                ' by suffix mode 1.
                strPrefix = iflnmcntr + iDocucnt
            ElseIf iprefix = 3 Then
                strPrefix = strUserName
            ElseIf iprefix = 4 Then
                strPrefix = Environment.MachineName.ToString
            End If
            If isuffix = 0 Then
                strSuffix = setdate()
            ElseIf isuffix = 1 Then
                strNum = (iflnmcntr + iDocucnt).ToString
                ' A counter shorter than four digits is padded to four, so 7 gives "0007". A
                ' counter with four or more digits gets exactly one extra leading zero, so 12345
                ' gives "012345".
                If strNum.Length >= 4 Then
                    strNum1 = strNum.PadLeft(strNum.Length + 1, "0")
                Else
                    strNum1 = strNum.PadLeft(4, "0")
                End If
                strSuffix = strNum1
            ElseIf isuffix = 2 Then
                strSuffix = strUserName
            ElseIf isuffix = 3 Then
                strSuffix = Environment.MachineName.ToString
            End If
            ' Unreadable characters are stripped from the format text before formatting.
            ' Placeholders are filled positionally, so a format that omits {0} or {1} simply drops
            ' that part.
            Return String.Format(RemoveUnreadablechrs(strDefFileNm), strPrefix, strSuffix)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds "Document_" followed by the counter padded by the same rule as setFileName's suffix
    ''' mode 1. For example, iflnmcntr + iDocucnt of 42 gives "Document_0042".
    ''' </summary>
    Private Function setdefaultFileName() As String
        Try
            Dim strNum As String = (iflnmcntr + iDocucnt).ToString
            Dim strNum1 As String
            If strNum.Length >= 4 Then
                strNum1 = strNum.PadLeft(strNum.Length + 1, "0")
            Else
                strNum1 = strNum.PadLeft(4, "0")
            End If
            Return String.Format("Document_{0}", strNum1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

#End Region

End Class
