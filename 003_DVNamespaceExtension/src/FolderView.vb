' Lists the child folders and files of either a cabinet or a folder in a multi-select grid inside
' a shell namespace view, and can feed a right-hand profile panel and section, description and
' notes fields from the clicked row. OnCreateView builds the column schema once and fills the
' grid, and OnRefresh fills it again. FillGrid rebuilds the shared DataTable from cabinet or
' folder, depending on IsCabinet, and stores the current folder id and path that the click and
' focus handlers read later. GetItems hands the selected rows back to the host, folders before
' files. DialogType decides which extra controls are hidden, made read-only or reloaded, and
' inDoubleClickEvent stops the focus loss caused by double-click browsing from resetting the
' panel.
Imports LogicNP.EZNamespaceExtensions
Imports System.Runtime.InteropServices
Imports System.IO
Imports DevExpress.XtraEditors

Public Class FolderView
    Inherits NSEShellView

    Private _DialogType As CommonDialogType
    Private _IsCabinet As Boolean = False
    Private _ShowRightPanel As Boolean = True
    Private _CurrentFolderId As String
    Private _CurrentFolderPath As String
    ''' <summary>
    ''' Backs the grid with one row per child item. FITEM holds the item object itself, so GetItems
    ''' and the double-click handler get it back with TryCast. Its columns are added only in
    ''' CreateTable, and a second call there would fail on duplicate column names.
    ''' </summary>
    Private dt As New DataTable

    ''' <summary>
    ''' FillGrid and the double-click handler read only one of folder and cabinet, chosen by
    ''' IsCabinet, so that one must be assigned before the view is created or refreshed.
    ''' </summary>
    Friend folder As FolderItem
    Friend cabinet As CabinetItem

    Private inSelChangedEvent As Boolean = False
    ''' <summary>
    ''' Set by the double-click handler and consumed by the next gdExplorer LostFocus, which then
    ''' skips its panel reload once.
    ''' </summary>
    Private inDoubleClickEvent As Boolean = False

    Private Declare Ansi Function HideCaret Lib "user32" (ByVal hwnd As IntPtr) As Long

    Public Property CurrentFolderId() As String
        Get
            Return _CurrentFolderId
        End Get
        Set(ByVal value As String)
            _CurrentFolderId = value
        End Set
    End Property
    Public Property CurrentFolderPath() As String
        Get
            Return _CurrentFolderPath
        End Get
        Set(ByVal value As String)
            _CurrentFolderPath = value
        End Set
    End Property
    Public Property IsCabinet() As Boolean
        Get
            Return _IsCabinet
        End Get
        Set(ByVal value As Boolean)
            _IsCabinet = value
        End Set
    End Property
    ''' <summary>
    ''' The setter hides or shows pnlRight at once. The initial True in the field does not touch the
    ''' panel.
    ''' </summary>
    Public Property ShowRightPanel() As Boolean
        Get
            Return _ShowRightPanel
        End Get
        Set(ByVal value As Boolean)
            _ShowRightPanel = value
            pnlRight.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base member, so code that reaches this view through the base type sees the base
    ''' property. Setting ROfd hides the section label and lookup, moves the description label and
    ''' box into their place and shrinks pnlSection by the lookup height plus 4 pixels. Setting any
    ''' other value later restores none of this.
    ''' </summary>
    Public Shadows Property DialogType() As CommonDialogType
        Get
            Return _DialogType
        End Get
        Set(ByVal value As CommonDialogType)
            _DialogType = value
            If value = CommonDialogType.ROfd Then
                lblSec.Visible = False
                lkpBatSection.Visible = False
                lblDesc.Location = lblSec.Location
                txtDesc.Location = lkpBatSection.Location
                pnlSection.Height = pnlSection.Height - lkpBatSection.Height - 4
            End If
        End Set
    End Property
    Public Overrides Sub OnRefresh()
        FillGrid()
    End Sub
    ''' <summary>
    ''' CreateTable must run before FillGrid, because FillGrid writes to the named columns it adds.
    ''' Returning True lets the view be created.
    ''' </summary>
    Public Overrides Function OnCreateView() As Boolean
        CreateTable()
        FillGrid()
        ProfPropRightPanel.createDSFl_prof()

        Return True
    End Function
    ''' <summary>
    ''' Defines the ten columns in the order PopulateColumns later shows them, and registers
    ''' iconCombo with the grid so GridSetting can use it as the ICON editor.
    ''' </summary>
    Public Sub CreateTable()

        dt.Columns.Add("ICON", GetType(System.Object))
        dt.Columns.Add("FITEM", GetType(System.Object))
        dt.Columns.Add("FSIZE", GetType(System.String))
        dt.Columns.Add("DTCREATED", GetType(System.DateTime))
        dt.Columns.Add("DTMODIFIED", GetType(System.DateTime))
        dt.Columns.Add("FFID", GetType(System.String))
        dt.Columns.Add("NOTES", GetType(System.String))
        dt.Columns.Add("SECTIONID", GetType(System.String))
        dt.Columns.Add("FDESC", GetType(System.String))
        dt.Columns.Add("CHECKOUT", GetType(System.String))

        iconCombo.SmallImages = imglstMain
        gdExplorer.RepositoryItems.Add(iconCombo)

    End Sub
    ''' <summary>
    ''' Rebuilds the table from the current container and then rebinds the grid. A cabinet gives
    ''' folders only, with no check-out state. A folder gives its folders and then its files, each
    ''' with a check-out icon state, and in ROfd mode the profile panel is reloaded for that folder.
    ''' </summary>
    Public Sub FillGrid()
        Dim blnIsLink As Boolean = False, intFdrId As Short, drRow As DataRow, strExt As String = ""
        Try
            ' Only the rows are cleared, so the columns made by CreateTable survive each refill.
            dt.Rows.Clear()

            If IsCabinet Then
                For Each fldr As FolderItem In cabinet.GetChildren(New GetChildrenEventArgs(ChildrenType.Folders))
                    fldr.ParentFolder = cabinet
                    drRow = dt.NewRow
                    drRow("FITEM") = fldr
                    drRow("FSIZE") = ""
                    drRow("DTCREATED") = fldr.DateCreated
                    drRow("DTMODIFIED") = fldr.DateModified
                    ' The icon key is "AUM" joined to the folder's FolderIcon value. In a cabinet
                    ' no check-out state is passed.
                    drRow("ICON") = GetIconIDX("AUM" & fldr.FolderIcon)
                    drRow("FFID") = fldr.FileFolderID
                    drRow("NOTES") = fldr.Notes
                    drRow("SECTIONID") = fldr.section
                    drRow("FDESC") = fldr.FDesc
                    drRow("CHECKOUT") = fldr.IsChecout

                    dt.Rows.Add(drRow)

                Next
                ' An empty id marks the cabinet level. RowClick checks it and then only sends
                ' FileSelected without loading the panel.
                CurrentFolderId = ""
                CurrentFolderPath = ""
            Else
                For Each fldr As FolderItem In folder.GetChildren(New GetChildrenEventArgs(ChildrenType.Folders))
                    fldr.ParentFolder = folder
                    drRow = dt.NewRow
                    drRow("FITEM") = fldr
                    drRow("FSIZE") = ""
                    drRow("DTCREATED") = fldr.DateCreated
                    drRow("DTMODIFIED") = fldr.DateModified
                    drRow("CHECKOUT") = fldr.IsChecout
                    ' Maps check-out to an icon state: null or "" gives 0, UserID gives 1 and any
                    ' other user gives 2. The DBNull test comes first, and OrElse makes sure the
                    ' string comparison only runs on a real value.
                    If drRow("CHECKOUT") Is DBNull.Value OrElse drRow("CHECKOUT") = "" Then
                        intFdrId = 0
                    ElseIf drRow("CHECKOUT") = UserID Then
                        intFdrId = 1
                    Else
                        intFdrId = 2
                    End If
                    drRow("ICON") = GetIconIDX("AUM" & fldr.FolderIcon, intFdrId)
                    drRow("FFID") = fldr.FileFolderID
                    drRow("NOTES") = fldr.Notes
                    drRow("SECTIONID") = fldr.section
                    drRow("FDESC") = fldr.FDesc
                    dt.Rows.Add(drRow)

                Next

                ' Files are appended after all folders, so a refill always lists folders first
                ' whatever the grid's later sort.
                For Each f As FileItem In folder.GetChildren(New GetChildrenEventArgs(ChildrenType.Files))
                    f.ParentFolder = folder
                    drRow = dt.NewRow
                    drRow("FITEM") = f
                    drRow("FSIZE") = SizeStrFromLength(f.Filesize)
                    drRow("DTCREATED") = f.DateCreated
                    drRow("DTMODIFIED") = f.DateModified
                    drRow("CHECKOUT") = f.IsChecout
                    If drRow("CHECKOUT") Is DBNull.Value OrElse drRow("CHECKOUT") = "" Then
                        intFdrId = 0
                    ElseIf drRow("CHECKOUT") = UserID Then
                        intFdrId = 1
                    Else
                        intFdrId = 2
                    End If
                    blnIsLink = False
                    ' For a shortcut the icon follows the name underneath ".lnk". For example,
                    ' "report.pdf.lnk" becomes "report.pdf", which gives ".pdf" with blnIsLink
                    ' True, while a bare "x.lnk" gives "". The test is case-sensitive, so ".LNK"
                    ' is not treated as a link.
                    strExt = System.IO.Path.GetExtension(f.FileFolderName)
                    If strExt = ".lnk" Then
                        strExt = System.IO.Path.GetExtension(System.IO.Path.GetFileNameWithoutExtension(f.FileFolderName))
                        blnIsLink = True
                    End If
                    drRow("ICON") = GetIconIDX(strExt, intFdrId, blnIsLink)
                    drRow("FFID") = f.FileFolderID
                    drRow("NOTES") = f.Notes
                    drRow("SECTIONID") = f.section
                    drRow("FDESC") = f.FDesc
                    dt.Rows.Add(drRow)

                Next

                ' Set only after both loops, so the handlers see the folder that is actually
                ' displayed.
                CurrentFolderId = folder.FileFolderID
                CurrentFolderPath = folder.IDPath

                ' In ROfd mode the panel starts out showing the open folder's profile, read-only,
                ' with its profile lookup hidden.
                If DialogType = CommonDialogType.ROfd Then
                    ProfPropRightPanel.clear_lkpProfile(UserID, connectionString)
                    ProfPropRightPanel.GetLookupData(CurrentFolderId, True, False)
                    ProfPropRightPanel.AllowEdit = False
                    ProfPropRightPanel.Show_lkpProfile = False
                    If ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                        ' Each "&" is doubled so the group caption shows a literal ampersand
                        ' rather than a mnemonic underline.
                        grpProfile.Text = My.Resources.Document_Profile & " " & Replace(ProfPropRightPanel.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
                    End If

                End If
            End If

            ' Rebinding and PopulateColumns recreate the grid columns, so GridSetting must follow
            ' to apply captions, hiding and widths again.
            gdExplorer.DataSource = dt
            gvExplorer.PopulateColumns()
            GridSetting()

        Catch ex As System.Exception
            ' Errors are logged and shown only when show_error is set. Nothing is rethrown, so the
            ' grid keeps whatever binding it had before.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the section lookup for a folder id or a path. If the input contains "\", the first 10
    ''' characters of the last segment are used as the folder id with SECTYPE 0, and if that finds
    ''' nothing, the first 10 characters of the parent segment are used with SECTYPE 1. For example,
    ''' "A\B\0123456789x" tries "0123456789". A segment shorter than 10 characters makes Substring
    ''' throw, and the Catch logs it, leaving the lookup's columns cleared.
    ''' </summary>
    Public Sub GetSection_Batch(ByVal sectionid As String)

        Dim strParentFldr As String
        Try
            lkpBatSection.Properties.Columns.Clear()
            Dim dsSec As DataSet
            If sectionid.Contains("\") Then
                strParentFldr = System.IO.Path.GetFileName(sectionid).ToString.Substring(0, 10)
                ' Single quotes are doubled before the id is placed inside the SQL string literal.
                dsSec = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID FROM  SECTION S WHERE S.FOLDERID='" & Replace(strParentFldr, "'", "''") & "' AND SECTYPE = 0 ORDER BY S.ORDERID")
                If dsSec.Tables(0).Rows.Count = 0 Then
                    strParentFldr = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(sectionid)).ToString.Substring(0, 10)
                    dsSec = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID FROM  SECTION S WHERE S.FOLDERID='" & Replace(strParentFldr, "'", "''") & "' AND SECTYPE = 1 ORDER BY S.ORDERID")
                End If
            Else
                dsSec = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID FROM  SECTION S WHERE S.FOLDERID='" & Replace(sectionid, "'", "''") & "' AND SECTYPE = 0 ORDER BY S.ORDERID")
            End If

            ' With no sections the lookup is disabled and unbound rather than left showing the
            ' last folder's list.
            If dsSec.Tables(0).Rows.Count = 0 Then
                lkpBatSection.Enabled = False
                lkpBatSection.Properties.DataSource = Nothing
            Else
                Dim row1 As DataRow
                lkpBatSection.Enabled = True
                row1 = dsSec.Tables(0).NewRow()
                row1.Item(0) = ""
                row1.Item(1) = ""
                dsSec.Tables(0).Rows.InsertAt(row1, 0)

                lkpBatSection.Properties.DataSource = dsSec.Tables(0)
                ' The columns are named from the result itself: column 0 (SECTIONNAME) is the
                ' display member and column 1 (SECTIONID) is the value member, which is hidden
                ' from the drop-down.
                lkpBatSection.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsSec.Tables(0).Columns(0).ToString()))
                lkpBatSection.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsSec.Tables(0).Columns(1).ToString()))
                lkpBatSection.Properties.DisplayMember = dsSec.Tables(0).Columns(0).ToString()
                lkpBatSection.Properties.ValueMember = dsSec.Tables(0).Columns(1).ToString()
                lkpBatSection.Properties.Columns(0).Caption = My.Resources.Cap_SectionName
                lkpBatSection.Properties.Columns(1).Caption = My.Resources.Cap_SectionID
                lkpBatSection.Properties.Columns(dsSec.Tables(0).Columns(1).ToString).Visible = False

                lkpBatSection.Properties.DropDownRows = 5
                lkpBatSection.EditValue = dsSec.Tables(0).Rows(0).Item(1)

            End If
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only SelectedItems is answered, and other kinds return Nothing. Two passes over the same
    ''' selection put folders before files whatever the grid order. For example, selected rows
    ''' [file, folder] come back as [folder, file]. If an exception is caught, the function ends
    ''' without a Return and so yields Nothing.
    ''' </summary>
    Public Overrides Function GetItems(ByVal itemType As ShellViewItems) As NSEItem()
        Dim fi As FolderItem
        Dim di As FileItem

        Try
            If itemType = ShellViewItems.SelectedItems Then
                Dim arList As New ArrayList
                Dim iArrSelRows As Integer() = gvExplorer.GetSelectedRows
                For i = 0 To (iArrSelRows.Length - 1)
                    fi = TryCast(gvExplorer.GetRowCellValue(iArrSelRows(i), "FITEM"), FolderItem)
                    If Not fi Is Nothing Then
                        arList.Add(fi)
                    End If
                Next
                For i = 0 To (iArrSelRows.Length - 1)
                    di = TryCast(gvExplorer.GetRowCellValue(iArrSelRows(i), "FITEM"), FileItem)
                    If Not di Is Nothing Then
                        arList.Add(di)
                    End If
                Next
                Return DirectCast(arList.ToArray(GetType(NSEItem)), NSEItem())
            Else
                Return Nothing
            End If
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Opens a focused folder row by browsing into it from the current container. For a file row it
    ''' only notifies the host of the default command.
    ''' </summary>
    Private Sub gvExplorer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvExplorer.DoubleClick


        Dim IsFolder As Boolean
        Try
            If gvExplorer.SelectedRowsCount = 0 Then Exit Sub
            ' Raised before browsing, because browsing takes focus from the grid, and LostFocus
            ' must then skip its panel reload.
            inDoubleClickEvent = True

            Dim handled = NotifyExecuteDefaultCommand()

            ' The notification's result is overwritten, so a focused folder row is always browsed
            ' into.
            handled = False

            Dim fi As FolderItem

            IsFolder = False
            fi = TryCast(gvExplorer.GetFocusedRowCellValue("FITEM"), FolderItem)
            If Not fi Is Nothing Then
                IsFolder = True
            End If


            If IsFolder AndAlso Not handled Then
                Dim FolderItem As FolderItem = CType(gvExplorer.GetFocusedRowCellValue("FITEM"), FolderItem)
                If FolderItem Is Nothing Then Exit Sub
                ' ParentFolder is pointed at the container currently shown, matching FillGrid,
                ' before BrowseToChild is called on that container.
                If IsCabinet Then
                    FolderItem.ParentFolder = cabinet
                    cabinet.BrowseToChild(FolderItem)
                Else
                    FolderItem.ParentFolder = folder
                    folder.BrowseToChild(FolderItem)
                End If

                Exit Sub

            End If
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub gvExplorer_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvExplorer.FocusedRowChanged

    End Sub

    ''' <summary>
    ''' Styles the columns made by PopulateColumns, so it has to run after every rebind. The Finally
    ''' makes OptimizeMemory run even when styling fails.
    ''' </summary>
    Private Sub GridSetting()
        Try
            gvExplorer.Columns("FITEM").Caption = My.Resources.Cap_Name
            gvExplorer.Columns("FSIZE").Caption = My.Resources.Cap_Size
            gvExplorer.Columns("DTCREATED").Caption = My.Resources.Cap_CreatedDt
            gvExplorer.Columns("DTMODIFIED").Caption = My.Resources.Cap_ModifiedDt

            gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = True
            ' ICON values are drawn through iconCombo, whose SmallImages list was set in
            ' CreateTable. AllowEdit is turned back off, so the icons only display.
            gvExplorer.Columns("ICON").ColumnEdit = iconCombo
            gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = False
            gvExplorer.Columns("ICON").VisibleIndex = 0
            gvExplorer.Columns("ICON").Width = 20
            gvExplorer.Columns("ICON").Caption = ""
            gvExplorer.Columns("ICON").OptionsColumn.ShowCaption = False

            ' The hidden columns still carry data that RowClick reads with GetFocusedRowCellValue.
            gvExplorer.Columns("FFID").Visible = False
            gvExplorer.Columns("NOTES").Visible = False
            gvExplorer.Columns("SECTIONID").Visible = False
            gvExplorer.Columns("FDESC").Visible = False
            gvExplorer.Columns("CHECKOUT").Visible = False

            ' The name column gets half the grid width. This width stays fixed because
            ' ColumnAutoWidth is turned off below.
            gvExplorer.Columns("FITEM").Width = gdExplorer.Width * 0.5


            gvExplorer.OptionsView.ShowGroupPanel = False
            gvExplorer.OptionsView.ShowAutoFilterRow = False
            gvExplorer.OptionsView.ShowIndicator = False
            gvExplorer.OptionsView.ShowFooter = False
            gvExplorer.OptionsView.ShowHorzLines = False
            gvExplorer.OptionsView.ShowVertLines = False

            gvExplorer.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None

            gvExplorer.OptionsSelection.EnableAppearanceFocusedCell = False
            gvExplorer.OptionsSelection.EnableAppearanceHideSelection = True
            gvExplorer.OptionsMenu.EnableColumnMenu = False
            gvExplorer.OptionsMenu.EnableFooterMenu = False
            gvExplorer.OptionsMenu.EnableGroupPanelMenu = True
            gvExplorer.OptionsView.ColumnAutoWidth = False
            ' MultiSelect is what lets GetItems return more than one item.
            gvExplorer.OptionsSelection.MultiSelect = True
            gvExplorer.OptionsBehavior.Editable = False

            gvExplorer.OptionsCustomization.AllowFilter = True
            gvExplorer.OptionsCustomization.AllowGroup = True

            ' In ROfd mode the notes, section and description fields only display values.
            If DialogType = CommonDialogType.ROfd Then
                txtNotes.Properties.ReadOnly = True
                lkpBatSection.Properties.ReadOnly = True
                txtDesc.Properties.ReadOnly = True
            ElseIf DialogType = CommonDialogType.FBpath Then

            End If

        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            OptimizeMemory()
        End Try

    End Sub

    ''' <summary>
    ''' Puts the profile panel into edit mode with its profile lookup visible, and blanks the
    ''' caption while editing. btnCancel reverses this.
    ''' </summary>
    Private Sub cmdEditProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditProfile.Click
        Try
            ProfPropRightPanel.Show_lkpProfile = True
            ProfPropRightPanel.AllowEdit = True
            ProfPropRightPanel.Visible = True
            btnCancel.Visible = True
            grpProfile.Text = ""
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Calls Cancel_prop, returns the panel to read-only and restores the caption from the first
    ''' dtProp row, if there is one.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ProfPropRightPanel.Cancel_prop()
            ProfPropRightPanel.AllowEdit = False
            btnCancel.Visible = False
            ProfPropRightPanel.Show_lkpProfile = False
            If ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                grpProfile.Text = My.Resources.Document_Profile & " " & Replace(ProfPropRightPanel.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
            End If
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A release over the empty area below the rows clears focus and selection and tells the host
    ''' that no file is selected. In ROfd mode it also reloads the panel for the open folder and
    ''' blanks the section, description and notes fields. The caption is refreshed in every mode.
    ''' </summary>
    Private Sub gvExplorer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvExplorer.MouseUp
        Try
            Dim gridHitInfo As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
            gridHitInfo = gvExplorer.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
            ' The hit test is matched by its enum name as text, "EmptyRow".
            If gridHitInfo.HitTest.ToString = "EmptyRow" Then
                gvExplorer.FocusedRowHandle = DevExpress.XtraGrid.GridControl.InvalidRowHandle

                gvExplorer.ClearSelection()

                NotifyStateChanged(CommonDialogNotificationState.FileNotSelected)
                If DialogType <> CommonDialogType.FBpath Then
                    If DialogType = CommonDialogType.ROfd Then
                        ProfPropRightPanel.clear_lkpProfile(UserID, connectionString)
                        ProfPropRightPanel.GetLookupData(CurrentFolderId, True, False)
                        ProfPropRightPanel.AllowEdit = False
                        ProfPropRightPanel.Show_lkpProfile = False
                        lkpBatSection.Properties.DataSource = Nothing
                        lkpBatSection.Properties.Columns.Clear()
                        lkpBatSection.Properties.ReadOnly = False
                        lkpBatSection.EditValue = ""
                        txtDesc.Text = ""
                        txtNotes.Text = ""
                    End If

                End If
                If ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                    grpProfile.Text = My.Resources.Document_Profile & " " & Replace(ProfPropRightPanel.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
                End If
            End If
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ProfileWidth is written by the splitter and applied again on every resize, so the width the
    ''' user chose outlasts resizing.
    ''' </summary>
    Private Sub FolderView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        pnlRight.Width = ProfileWidth
    End Sub

    Private Sub SplitterControl1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitterControl1.SplitterMoved
        ProfileWidth = pnlRight.Width
    End Sub

    ''' <summary>
    ''' When focus leaves the grid, FBpath mode reports the open folder as selected. Other modes
    ''' reload the panel for the open folder. A pending double-click flag skips all of this once and
    ''' is cleared.
    ''' </summary>
    Private Sub gdExplorer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdExplorer.LostFocus
        Try
            If inDoubleClickEvent = True Then
                inDoubleClickEvent = False
                Exit Sub
            End If
            If DialogType = CommonDialogType.FBpath Then
                NotifyStateChanged(CommonDialogNotificationState.FolderSelected)
            Else
                ProfPropRightPanel.clear_lkpProfile(UserID, connectionString)
                ProfPropRightPanel.GetLookupData(CurrentFolderId, True, False)
                ProfPropRightPanel.AllowEdit = False
                ProfPropRightPanel.Show_lkpProfile = False
            End If
            If ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                grpProfile.Text = My.Resources.Document_Profile & " " & Replace(ProfPropRightPanel.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
            End If
            inDoubleClickEvent = False
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the group caption in step with the profile shown in the panel.
    ''' </summary>
    Private Sub ProfPropRightPanel_ProfileChanged(ByVal value As Object) Handles ProfPropRightPanel.ProfileChanged
        Try
            If ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                grpProfile.Text = My.Resources.Document_Profile & " " & Replace(ProfPropRightPanel.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
            End If
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' In a cabinet, where CurrentFolderId is "", it only reports a file selection. In ROfd mode it
    ''' reloads sections for the open folder's path and then loads the panel for the clicked row's
    ''' FFID, and fills notes, description and section from hidden columns.
    ''' </summary>
    Private Sub gvExplorer_RowClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gvExplorer.RowClick
        If CurrentFolderId = "" Then
            NotifyStateChanged(CommonDialogNotificationState.FileSelected)
            Exit Sub
        End If
        Try

            If DialogType = CommonDialogType.ROfd Then
                lkpBatSection.Properties.DataSource = Nothing
                lkpBatSection.Properties.Columns.Clear()
                lkpBatSection.EditValue = ""
                GetSection_Batch(CurrentFolderPath)
                ProfPropRightPanel.clear_lkpProfile(UserID, connectionString)
                ProfPropRightPanel.GetLookupData(gvExplorer.GetFocusedRowCellValue("FFID"), True, False)
                ProfPropRightPanel.AllowEdit = False
                ProfPropRightPanel.Show_lkpProfile = False
                If ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                    grpProfile.Text = My.Resources.Document_Profile & " " & Replace(ProfPropRightPanel.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
                End If
                txtNotes.Text = gvExplorer.GetFocusedRowCellValue("NOTES")
                txtDesc.Text = gvExplorer.GetFocusedRowCellValue("FDESC")
                lkpBatSection.EditValue = gvExplorer.GetFocusedRowCellValue("SECTIONID")
            ElseIf DialogType = CommonDialogType.FBpath Then

            End If
            NotifyStateChanged(CommonDialogNotificationState.FileSelected)
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

End Class
