' Part of a folder-template editor form. The user names a template, builds a tree of folder and
' file nodes backed by the FOLDERTEMPLATE table of dsFolderTemplate, and picks which property
' columns to show. Tree events keep the editor panels in step with the focused node: leaving a
' node saves it through SaveFocusNodeData, and entering one loads it through setFocusNodeData,
' with strFolderID naming the node each call works on and blnFillTemplate blocking re-entry.
' SetColoumnChooser fills the assigned, available and default column grids from CUSTOMISETABLE
' rows, a PROPERTIES query and a fixed set of DC property IDs. Adding files inserts rows under the
' focused folder and moves focus, which drives the same save and load path.
#Region "Imports"
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports clsRights.clsRights
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DVCommon.ModMain
Imports DVUser.ModUser
Imports Microsoft.Win32
#End Region


Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration"

#End Region

#Region "Functions"

    ''' <summary>
    ''' Builds the column chooser for one template. If CUSTOMISETABLE has rows for the ID, their
    ''' properties become the assigned list, every other PROPERTIES entry becomes available, and
    ''' each built-in DC ID not already assigned goes to the default grid. With no rows, the
    ''' checkbox is cleared and SetDefaultColoumnChooser lays out the defaults instead. Errors are
    ''' logged, and shown only when show_error is set.
    ''' </summary>
    Private Sub SetColoumnChooser(ByVal FOLTEMPLATEID As String)
        Dim dr As DataRow
        Dim row As Integer
        Dim x As String
        Try
            Dim y() As DataRow
            ' The rows come back in the table's current order, and that order becomes ORDERID in
            ' the assigned list below.
            y = dsFolderTemplate.Tables("CUSTOMISETABLE").Select("FOLTEMPLATEID ='" & FOLTEMPLATEID & "'")
            If y.Count > 0 Then
                ChkPropertyDisplay.Checked = True
                Coloumnchooser()
                dsDefProp.Tables.Clear()
                gvAvailProp.Columns.Clear()
                For index = 0 To y.Count - 1
                    If index = 0 Then
                        ' x collects every customised property ID, quoted and comma-separated with
                        ' inner quotes doubled, for the NOT IN list of the query. For example, IDs
                        ' P1 and P'2 give 'P1','P''2'.
                        x = "'" & y(index)("PROPERTYID").ToString.Replace("'", "''") & "'"
                        ' The assigned table is rebuilt only on the first pass; because it has
                        ' just been cleared, the Count = 0 test is true and a fresh DEFCOL table
                        ' is created on every call.
                        dsAssgProp.Tables.Clear()
                        If dsAssgProp.Tables.Count = 0 Then
                            Dim dt As New DataTable
                            dt.TableName = "DEFCOL"
                            dt.Columns.Add("PROPERTYID")
                            dt.Columns.Add("FILE ATTRIBUTES")
                            dt.Columns.Add("ORDERID", Type.GetType("System.Double"))
                            dt.Columns("FILE ATTRIBUTES").Caption = My.Resources.FileAttrib
                            dsAssgProp.Tables.Add(dt)
                        End If
                    Else
                        x = x & ",'" & y(index)("PROPERTYID").ToString.Replace("'", "''") & "'"
                    End If
                    ' DC0000 is still added to x, so it stays out of the available list, but it
                    ' gets no row in the assigned grid.
                    If Not y(index)("PROPERTYID").ToString = "DC0000" Then
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = y(index)("PROPERTYID")
                        dr(1) = y(index)("FILE ATTRIBUTES")
                        ' ORDERID is the row's position in y, so a skipped DC0000 leaves a gap.
                        ' For example, y = DC0000, P1, P2 gives P1 order 1 and P2 order 2.
                        dr(2) = index
                        dsAssgProp.Tables(0).Rows.Add(dr)
                    End If
                Next

                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                ' y has at least one row on this path, so x is never empty and the IN list always
                ' has an entry. Available properties are sorted by name.
                dsAvailProp = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME  FROM PROPERTIES WHERE  PROPERTYID NOT IN(" & x & ") ORDER BY PROPERTYNAME")
                gvAvailProp.Columns.Clear()
                gdAvailProp.DataSource = dsAvailProp.Tables(0)
                ' Column 0 is the hidden PROPERTYID and column 1 the visible PROPERTYNAME,
                ' matching the two columns the query selects.
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Width = 500
                gvAvailProp.Columns(1).Caption = My.Resources.Grid_Cap_OtherFileIndex
                ' dsDefProp was cleared earlier in this branch, so a new DEFCOL table is always
                ' built here.
                If dsDefProp.Tables.Count = 0 Then
                    Dim dtDefCol As New DataTable
                    dtDefCol = New DataTable
                    dtDefCol.TableName = "DEFCOL"
                    dtDefCol.Columns.Add("PROPERTYID")
                    dtDefCol.Columns.Add("FILE ATTRIBUTES")
                    dtDefCol.Columns.Add("ORDERID", Type.GetType("System.Double"))
                    dtDefCol.Columns("FILE ATTRIBUTES").Caption = My.Resources.FileAttrib
                    dsDefProp.Tables.Add(dtDefCol)
                End If
                ' Checks the built-in IDs DC0001 to DC0008 and DC0010 against the assigned list.
                ' Index 9 matches no Case in either Select, so nothing is ever added for it.
                For index As Short = 1 To 10
                    Dim blnRowAvail As Boolean = False
                    Select Case index
                        Case 1
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0001" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                        Case 2
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0002" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                        Case 3
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0003" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                        Case 4
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0004" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                        Case 5
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0005" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                        Case 6
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0006" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                        Case 7
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0007" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                        Case 8
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0008" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                        Case 10
                            For row = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(row)("PROPERTYID").ToString = "DC0010" Then
                                    blnRowAvail = True
                                    Exit For
                                End If
                            Next
                    End Select
                    ' Any built-in ID missing from the assigned list goes to the default grid with
                    ' its resource caption, and its ORDERID is left unset. For example, if the
                    ' only assigned ID is DC0002, the default rows are DC0001, DC0003 to DC0008,
                    ' and DC0010.
                    If blnRowAvail = False Then
                        Select Case index
                            Case 1
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0001"
                                dr(1) = My.Resources.clsGrid_Cap_FDesc
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                            Case 2
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0002"
                                dr(1) = My.Resources.clsGrid_Cap_DisplaySize
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                            Case 3
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0003"
                                dr(1) = My.Resources.clsGrid_Cap_Version
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                            Case 4
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0004"
                                dr(1) = My.Resources.clsGrid_Cap_OutBy
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)

                            Case 5
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0005"
                                dr(1) = My.Resources.clsGrid_Cap_PageCount
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                            Case 6
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0006"
                                dr(1) = My.Resources.clsGrid_Cap_ModifiedDt
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                            Case 7
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0007"
                                dr(1) = My.Resources.clsGrid_Cap_CreatedDt
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                            Case 8
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0008"
                                dr(1) = My.Resources.clsGrid_Cap_AccessedDt
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                            Case 10
                                dr = dsDefProp.Tables("DEFCOL").NewRow
                                dr(0) = "DC0010"
                                dr(1) = My.Resources.clsGrid_Cap_DocID
                                dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                        End Select
                    End If
                Next
                ' Columns are cleared before rebinding so the grid regenerates them from DEFCOL.
                ' The Count guard covers a binding that produces no columns.
                gvDefCol.Columns.Clear()
                gdDefCol.DataSource = dsDefProp.Tables("DEFCOL")
                If gvDefCol.Columns.Count > 0 Then
                    gvDefCol.Columns(0).Visible = False
                    gvDefCol.Columns(1).Width = 500
                    gvDefCol.Columns(1).Caption = My.Resources.FileAttrib
                End If
            Else
                ChkPropertyDisplay.Checked = False
                SetDefaultColoumnChooser()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Cancelling keeps focus in the template name box until the name is non-empty and passes
    ''' CheckData. On the first valid name, the root row still lacking a FOLDERNAME gets the name
    ''' and folder settings, and tree editing is switched off.
    ''' </summary>
    Private Sub txtTemplate_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTemplate.Validating
        ' Empty text shows A295 without calling CheckData. Whitespace-only text reaches CheckData,
        ' which shows A21 and returns False, so A295 then follows as well.
        If txtTemplate.Text = "" Then
            XtraMessageBox.Show(Message("A295"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        ElseIf (CheckData() = True) Then
            If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows.Count > 0 Then
                ' Only row 0's FOLDERNAME is tested, but the update is written to the TDN1 row, so
                ' these are expected to be the same root row.
                If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(0)("FOLDERNAME") = "" Then
                    Dim dr() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID = 'TDN1'")
                    ' The icon index is the position of AUM1 in IconArrayMain.
                    dr(0)("ICON") = IconArrayMain.IndexOf("AUM1")
                    dr(0)("FOLDERNAME") = txtTemplate.Text
                    dr(0)("FOLPARENTID") = DBNull.Value
                    dr(0)("FILEPATH") = ""
                    dr(0)("SUBFOLDER") = False
                    dr(0)("APPLYCHANGE") = True
                    trvFolder.OptionsBehavior.Editable = False
                    trvFolder.BestFitVisibleOnly = True
                    trvFolder.BestFitColumns()
                End If
                ' Node Id 0 is the root, where profile properties stay disabled, matching
                ' FocusedNodeChanged.
                If (trvFolder.FocusedNode.Id = 0) Then
                    ProfileProperties1.Enabled = False
                Else
                    ProfileProperties1.Enabled = True
                End If
            End If
        Else
            XtraMessageBox.Show(Message("A295"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for a non-blank trimmed name that contains none of / \ : * ? " &lt; &gt; |
    ''' and does not start with a dot. If an exception is caught, no Return runs, so the result is
    ''' the Boolean default, False.
    ''' </summary>
    Private Function CheckData() As Boolean
        Try
            If txtTemplate.Text.Trim = "" Then
                txtTemplate.Focus()
                XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Else
                Dim strName As String = txtTemplate.Text.Trim
                ' For example, "Reports" passes, while ".hidden" or "a/b" fail with message A62
                ' followed by the forbidden characters.
                If Checkstring(strName, "/\:*?""<>|") = True OrElse txtTemplate.Text.Trim.StartsWith(".") Then
                    XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' While the tree is editable, collapsing is refused so the node being edited stays visible.
    ''' Columns are refit either way.
    ''' </summary>
    Private Sub trvFolder_BeforeCollapse(sender As Object, e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles trvFolder.BeforeCollapse
        If trvFolder.OptionsBehavior.Editable = True Then
            e.CanCollapse = False
        End If
        trvFolder.BestFitVisibleOnly = True
        trvFolder.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Checks the renamed node's display text. Blank text shows A246 and reopens editing. Text over
    ''' 100 characters shows A86 and stops, leaving the text as entered. Otherwise the node is
    ''' marked APPLYCHANGE, and Extn is appended if the name doesn't already end with it.
    ''' </summary>
    Private Sub trvFolder_CellValueChanged(sender As Object, e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvFolder.CellValueChanged
        Try
            Dim strName As String = trvFolder.FocusedNode.GetDisplayText("FOLDERNAME").ToString
            If strName.Trim = "" Then
                XtraMessageBox.Show(Message("A246"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                trvFolder.SetFocusedNode(trvFolder.FocusedNode)
                trvFolder.OptionsBehavior.Editable = True
                Exit Sub
            ElseIf strName.Length > 100 Then
                XtraMessageBox.Show(Message("A86"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If trvFolder.FocusedNode IsNot Nothing Then
                trvFolder.FocusedNode.Item("APPLYCHANGE") = True
                ' The comparison is case-insensitive under Cl_En. For example, with Extn ".x",
                ' "Plan" becomes "Plan.x", while "plan.X" is left as it is.
                If (strName.ToUpper(Cl_En).EndsWith(Extn.ToUpper(Cl_En)) = False) Then
                    trvFolder.FocusedNode.Item("FOLDERNAME") = strName & Extn
                End If
                ' Only the first column is refit, so it fits the longer name.
                trvFolder.Columns(0).BestFit()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Skips the first focus, where there is no old node, and nested calls while blnFillTemplate is
    ''' set. Otherwise it saves the old node if it has a template ID, loads the new node, then
    ''' decides which controls and tabs apply to it.
    ''' </summary>
    Private Sub trvFolder_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvFolder.FocusedNodeChanged
        Try
            If e.Node Is Nothing Then Exit Sub
            If e.OldNode Is Nothing Then Exit Sub
            If blnFillTemplate = True Then Exit Sub
            ' The flag is set before saving and loading because those steps change data and
            ' focus-dependent controls while this handler is still running.
            blnFillTemplate = True
            trvFolder.OptionsBehavior.Editable = False
            If Not e.OldNode Is Nothing Then
                ' strFolderID is shared with the save and load routines: it must name the old node
                ' while SaveFocusNodeData runs and the new node before setFocusNodeData, so this
                ' order must be kept.
                strFolderID = e.OldNode.Item("FOLTEMPLATEID").ToString()
                If strFolderID.Trim <> "" Then
                    SaveFocusNodeData("")
                End If
                strFolderID = e.Node.Item("FOLTEMPLATEID").ToString
                setFocusNodeData()
            End If
            If e.Node.Id = 0 Then
                ProfileProperties1.Enabled = False
            Else
                ProfileProperties1.Enabled = True
            End If
            ' File nodes (non-empty FILEPATH) and nodes whose ID starts with TF get profile option
            ' 0, lock the profile and property-display choices, and hide the tabs tagged "1" and
            ' "5". Or evaluates both sides.
            If e.Node.Item("FILEPATH") <> "" Or (e.Node.Item("FOLTEMPLATEID").ToString.Substring(0, 2) = "TF") Then
                rdoProfileOption.SelectedIndex = 0
                rdoProfileOption.Enabled = False
                ChkPropertyDisplay.Enabled = False
                setTabVisbile("1", False)
                setTabVisbile("5", False)
            Else
                rdoProfileOption.Enabled = True
                ChkPropertyDisplay.Enabled = True
                setTabVisbile("1", True)
                setTabVisbile("5", True)
            End If
            blnFillTemplate = False
            ' Adding root folders or files is enabled only on folder nodes: in Add mode on any
            ' folder, and in Edit mode only on folders whose ID starts with TD.
            If (strFormMode = "Add" And trvFolder.FocusedNode.Item("FILEPATH").ToString = "") Or (strFormMode = "Edit" And trvFolder.FocusedNode.Item("FILEPATH").ToString = "" And trvFolder.FocusedNode.Item("FOLTEMPLATEID").ToString.StartsWith("TD")) Then
                btnRoot.Enabled = True
                btnAddFile.Enabled = True
            Else
                btnRoot.Enabled = False
                btnAddFile.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the first tab page whose Tag equals tag. Later pages with the same tag are
    ''' not changed. Errors here go to WriteLogServer.
    ''' </summary>
    Public Sub setTabVisbile(ByVal tag As String, ByVal PageVisible As Boolean)
        Try
            For Each tb As DevExpress.XtraTab.XtraTabPage In tabctrlNew.TabPages
                If tb.Tag = tag Then
                    tb.PageVisible = PageVisible
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds each file chosen in the dialog as a child row of the focused folder. While the dialog
    ''' is open, the OnDblClickCheckoutFile value under the current user's application key is set to
    ''' "False".
    ''' </summary>
    Private Sub btnAddFile_Click1(sender As System.Object, e As System.EventArgs) Handles btnAddFile.Click, popupAddFile.ItemClick
        Dim Str As String = Nothing
        Dim reg1 As RegistryKey = Nothing
        Try
            ' FileName is reset so the dialog doesn't open with an earlier selection.
            OpenFileDialog1.Multiselect = True
            OpenFileDialog1.FileName = ""
            reg1 = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True)
            Str = reg1.GetValue("OnDblClickCheckoutFile")
            reg1.SetValue("OnDblClickCheckoutFile", "False")
            If (OpenFileDialog1.ShowDialog() = DialogResult.OK) Then
                Dim files() As String = OpenFileDialog1.FileNames
                Dim drdr As DataRow
                Dim focID As String = trvFolder.FocusedNode.Item("FOLTEMPLATEID").ToString
                For i = 0 To files.Length - 1
                    drdr = dsFolderTemplate.Tables("FOLDERTEMPLATE").NewRow
                    ' intID is shared form state and is incremented before use. For example, with
                    ' intID at 3, two files get TDN4 and TDN5.
                    intID += 1
                    ' The icon comes from the file extension, and ACTUALICON below keeps a copy of
                    ' it.
                    drdr("ICON") = GetIconIDX(Path.GetExtension(files(i)))
                    drdr("FOLTEMPLATEID") = "TDN" & intID
                    drdr("FOLDERNAME") = Path.GetFileName(files(i))
                    ' Every file uses the folder focused before the loop as its parent, even
                    ' though focus moves to the new rows during the loop.
                    drdr("FOLPARENTID") = focID
                    drdr("FILEPATH") = files(i)
                    drdr("SUBFOLDER") = False
                    drdr("APPLYCHANGE") = True
                    drdr("APPLYPARENTPROFILE") = True
                    drdr("APPLYPARENTSECURITY") = True
                    drdr("APPLYPARENTAUDIT") = True
                    drdr("ACTUALICON") = drdr("ICON")
                    dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows.Add(drdr)
                    trvFolder.FocusedNode.Expanded = True
                    ' The first file focuses the new last child of the folder. After that the
                    ' focused node is a file row, so later files are reached through that node's
                    ' parent instead. Each focus change raises FocusedNodeChanged, which saves the node
                    ' being left.
                    If i = 0 Then
                        trvFolder.SetFocusedNode(trvFolder.FocusedNode.Nodes.LastNode)
                    Else
                        trvFolder.SetFocusedNode(trvFolder.FocusedNode.ParentNode.Nodes.LastNode)
                    End If
                Next
                ' Columns are refit once, after all rows are added.
                trvFolder.BestFitVisibleOnly = True
                trvFolder.BestFitColumns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' The value read before the dialog is restored, or removed again if it was not set.
            If reg1 IsNot Nothing Then
                If Str Is Nothing Then
                    reg1.DeleteValue("OnDblClickCheckoutFile", False)
                Else
                    reg1.SetValue("OnDblClickCheckoutFile", Str)
                End If
                reg1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closing errors are logged, and shown only when show_error is set, instead of propagating.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
