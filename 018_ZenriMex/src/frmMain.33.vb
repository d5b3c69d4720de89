Imports System.IO
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's start and end: its Load (pictures and icons, the cabinet, task and search
''' trees, the first tab with the vault's root in the grid, the status bar, the tray icons, menus by
''' the user's rights, the timers), FormClosing, the four timers, and the tab and tree helpers the
''' fill of a tab calls.
''' </summary>
Partial Public Class frmMain

    Public Delegate Sub PasteMenu()
    Public Delegate Sub StartStop_Timer(ByVal blnStart As Boolean)
    Public Delegate Sub LoadDocument(ByVal strFileId As String)

    Private frmWFPrc As frmWFProcessEx
    ''' <summary>The place in arrfoldersOpend of the folder shown, counted from 1 as Back and Forward read it.</summary>
    Private icurrent_folder As Integer = 0
    Private blnBackForward As Boolean = False
    Friend blnCheckoutScan As Boolean = False
    Private blnThRefresh As Boolean = False
    Private blnArchiveAction As Boolean = False
    ''' <summary>Since when the user has not touched mouse or keyboard; Nothing right after a fill.</summary>
    Private tmIdleGrid As Nullable(Of Date)
    Private ptLastMouse As Point
    Private dtPersonalTask As DataTable
    Private WFLastFilterPanelText As String = ""
    Private WFLastFindFilterText As String = ""
    Private WFLastFindFilterVisible As Boolean = False
    Private GVLastFilterPanelText As String = ""
    Private GVLastFindFilterText As String = ""
    Private GVLastFindFilterVisible As Boolean = False

#Region " Load and closing "
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleLongClient
            strModule = "Explorer"
            FillImagePlaceholders()
            ' The grid's tabs take what the tool bars and the bottom panel leave of the middle.
            pnlCalendar.BringToFront()
            tcmain.BringToFront()
            LoadIcons()

            For Each strRoot As String In New String() {"Documents", "Workflow", "My Workspace", "Shared Space"}
                If Not htLeftPanelNode.ContainsKey(strRoot) Then htLeftPanelNode(strRoot) = True
            Next
            ' The drop zone shows while some profile files by location, as the profile dialog's save decides.
            IsDropZoneVisible = CInt(objDB.cmdExecuteScalar("SELECT COUNT(PM.PROFILEID) FROM PROFILE PR INNER JOIN PROFILEPROPMAPPING PM ON PM.PROFILEID =PR.PROFILEID WHERE PM.MAPPEDTO ='BASLOC'", False)) > 0
            pnldropzone.Visible = IsDropZoneVisible
            objtree = New clsTree(trvExplorer)
            objtree.FillTree()
            FillFavToolbar()

            barStaticCoName.Caption = CStr(objDB.cmdExecuteScalar("SELECT COMPANYNAME FROM SETTING WHERE SR_NO=1", False)).Replace("-1", "")
            BarstaticUser.Caption = strUserFullName
            dvNotify.Icon = Me.Icon
            dvNotify.Text = strDVTitleClient
            dvNotify.Visible = True
            TaskNotify.Icon = Me.Icon
            TaskNotify.Visible = False
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB").SetValue("DVHANDLE", Me.Handle.ToString)

            ' The vault's node is focused before the tabs come (their change reads the focused node).
            blnLockFocusChange = True
            trvExplorer.SetFocusedNode(Getnode("DV"))
            blnLockFocusChange = False
            If trvExplorer.FocusedNode IsNot Nothing Then objtree.FillChildrenOnce(trvExplorer.FocusedNode)
            AddTabPage()
            AddTabPage()
            tcmain.SelectedTabPageIndex = 0
            If trvExplorer.FocusedNode IsNot Nothing Then
                FillTabPage()
                MenuEnableDisable(CStr(trvExplorer.FocusedNode.Tag))
            End If

            GetTaskIndicators()
            GetWorkflowIndicators()
            CheckNotifyIcon()
            ShowDueReminders()
            StartStopTimer(True)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Asked when the user closes the window, not when the application ends otherwise.
            If e.CloseReason = CloseReason.UserClosing AndAlso Not blnLoggedOut AndAlso Not LeaveWithCheckedOut() Then
                e.Cancel = True
                Exit Sub
            End If
            StartStopTimer(False)
            dvNotify.Visible = False
            TaskNotify.Visible = False
            For Each frm As Object In New ArrayList(hstfrmPdfviewer.Values)
                If TypeOf frm Is Form AndAlso Not CType(frm, Form).IsDisposed Then CType(frm, Form).Close()
            Next
            EndSession()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The designer's picture lists keep their pictures in the form's resources; where one is not
    ''' there, a blank picture of the list's size stands in for it, so every index the designer
    ''' names exists. The icon list of the grid and tree (imglstmain) starts with the base pictures.
    ''' </summary>
    Private Sub FillImagePlaceholders()
        For Each fld As Reflection.FieldInfo In GetType(frmMain).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            Dim coll As DevExpress.Utils.ImageCollection = TryCast(fld.GetValue(Me), DevExpress.Utils.ImageCollection)
            If coll Is Nothing Then Continue For
            Do While coll.Images.Count < coll.Images.Keys.Length
                coll.Images.Add(New Bitmap(coll.ImageSize.Width, coll.ImageSize.Height))
            Loop
        Next
        Do While imglstMainBase.Images.Count < 51
            imglstMainBase.Images.Add(New Bitmap(16, 16))
        Loop
        Do While imglstlayout.Images.Count < 2
            imglstlayout.Images.Add(New Bitmap(16, 16))
        Loop
        imglstmain.Images.Clear()
        IconArrayMain.Clear()
        iconCombo.Items.Clear()
        Dim keys() As String = imglstMainBase.Images.Keys
        For i As Integer = 0 To imglstMainBase.Images.Count - 1
            imglstmain.Images.Add(imglstMainBase.Images(i))
            IconArrayMain.Add(If(i < keys.Length, keys(i), ""))
            iconCombo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i, i))
        Next
        iconCombo.SmallImages = imglstmain
        imgFlagRepo.SmallImages = ImgFlag
        ' -1, no flag: the blank item, as the check-in's flag list has it.
        imgFlagRepo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", CType(-1, Object), -1))
        For i As Integer = 0 To ImgFlag.Images.Count - 1
            imgFlagRepo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i, i))
        Next
        trvExplorer.StateImageList = imglstmain
    End Sub

    ''' <summary>The icons users gave cabinets, folders and files (ICONMASTER), under "AUM" and their id.</summary>
    Private Sub LoadIcons()
        For Each dr As DataRow In objDB.cmdDataTable("SELECT ICONID, ICON FROM ICONMASTER ORDER BY ICONID").Rows
            Dim img As Image
            Try
                img = Image.FromStream(New MemoryStream(CType(dr("ICON"), Byte())))
            Catch ex As Exception
                img = New Bitmap(16, 16)
            End Try
            AddIcon("AUM" & CStr(dr("ICONID")), img)
        Next
    End Sub
#End Region

#Region " Timers "
    ''' <summary>Runtimer: the timers stop while a long job (export, burning) runs and start again after it.</summary>
    Private Sub StartStopTimer(ByVal blnStart As Boolean)
        blnTimerProcess = blnStart
        tmrReminder.Enabled = blnStart
        tmrCheckForNewTasks.Enabled = blnStart
        tmrSystemIdle.Enabled = blnStart
        tmrGridRefresh.Enabled = blnStart
    End Sub

    Private Sub tmrReminder_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrReminder.Tick
        If blnTimerProcess Then ShowDueReminders()
    End Sub

    ''' <summary>New tasks and workflow steps: the tree's counts and the tray icon.</summary>
    Public Sub tmrCheckForNewTasks_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrCheckForNewTasks.Tick
        GetTaskIndicators()
        GetWorkflowIndicators()
        CheckNotifyIcon()
    End Sub

    ''' <summary>Notes when the user last moved the mouse or pressed a key, for the grid's refresh.</summary>
    Private Sub tmrSystemIdle_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrSystemIdle.Tick
        If Control.MousePosition <> ptLastMouse OrElse Control.MouseButtons <> MouseButtons.None OrElse Control.ModifierKeys <> Keys.None OrElse Not tmIdleGrid.HasValue Then
            ptLastMouse = Control.MousePosition
            tmIdleGrid = Now
        End If
    End Sub

    ''' <summary>A tab whose folder changed elsewhere (htTabCollection "TRUE") is filled again once the user is idle for 3 seconds.</summary>
    Private Sub tmrGridRefresh_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrGridRefresh.Tick
        If Not blnTimerProcess OrElse Not tmIdleGrid.HasValue OrElse tcmain.SelectedTabPage Is Nothing OrElse tcmain.SelectedTabPage.Tag Is Nothing Then Exit Sub
        If (Now - tmIdleGrid.Value).TotalSeconds < 3 Then Exit Sub
        Dim strKey As String = IO.Path.GetFileName(CStr(tcmain.SelectedTabPage.Tag))
        If CStr(htTabCollection(strKey)) = "TRUE" Then
            htTabCollection(strKey) = "FALSE"
            FillTabPage()
        End If
    End Sub
#End Region

#Region " Tabs "
    ''' <summary>Adds an empty tab at the end, tagged "&lt;New Tab&gt;": the spare tab a folder or task list opens in.</summary>
    Public Sub AddTabPage()
        Dim page As New XtraTabPage
        page.Text = My.Resources.App_NewTab
        page.Tag = "<New Tab>"
        tcmain.TabPages.Add(page)
    End Sub

    ''' <summary>Selects the tab showing a place (its tag); False when no tab shows it.</summary>
    Public Function selectTabPage(ByVal strTag As String) As Boolean
        For Each page As XtraTabPage In tcmain.TabPages
            If String.Equals(CStr(page.Tag), strTag, StringComparison.OrdinalIgnoreCase) Then
                If tcmain.SelectedTabPage IsNot page Then tcmain.SelectedTabPage = page
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Tab headers share the width, none wider than 200 pixels.</summary>
    Public Sub SetTabPageHeaderWidth()
        If tcmain.TabPages.Count = 0 Then Exit Sub
        tcmain.TabPageWidth = Math.Min(200, Math.Max(60, (tcmain.Width - 20) \ tcmain.TabPages.Count))
    End Sub

    ''' <summary>The selected tab takes the name and icon of the tree node it shows.</summary>
    Public Sub setTabPageImage()
        Dim node As TreeListNode = trvExplorer.FocusedNode
        If node Is Nothing OrElse tcmain.SelectedTabPage Is Nothing OrElse CStr(tcmain.SelectedTabPage.Tag).StartsWith("<") Then Exit Sub
        tcmain.SelectedTabPage.Text = CStr(node.GetValue(0))
        tcmain.SelectedTabPage.Tooltip = CStr(node.GetValue(0))
        If node.StateImageIndex >= 0 AndAlso node.StateImageIndex < imglstmain.Images.Count Then
            tcmain.SelectedTabPage.Image = imglstmain.Images(node.StateImageIndex)
        End If
    End Sub

    ''' <summary>The grid's tool bar for a view: DETAIL or THUMBNAIL, of a folder or of a search (SEARCH_...).</summary>
    Public Sub Setstdocbarmain(ByVal strView As String)
        Dim blnThumb As Boolean = strView.EndsWith("THUMBNAIL")
        tbtncarouselmode.Visibility = If(blnThumb, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)
        tbtnMultiRowmode.Visibility = tbtncarouselmode.Visibility
        tbZoomtbview.Visibility = tbtncarouselmode.Visibility
        stdocbarmain.Visible = True
    End Sub

    ''' <summary>Lets go of the thumbnails a tab's grid shows before the tab is filled again or closed.</summary>
    Public Sub DisposePicture(ByVal page As XtraTabPage)
        If page Is Nothing Then Exit Sub
        For Each ctl As Control In page.Controls
            Dim grid As DevExpress.XtraGrid.GridControl = TryCast(ctl, DevExpress.XtraGrid.GridControl)
            If grid Is Nothing OrElse Not TypeOf grid.DataSource Is DataTable Then Continue For
            Dim dt As DataTable = CType(grid.DataSource, DataTable)
            If Not dt.Columns.Contains("THUMBNAIL") Then Continue For
            For Each dr As DataRow In dt.Rows
                If TypeOf dr("THUMBNAIL") Is Image Then CType(dr("THUMBNAIL"), Image).Dispose()
            Next
        Next
    End Sub

    ''' <summary>Remembers a folder opened, for Back and Forward: what came after the current one is dropped.</summary>
    Private Sub Addtoarrfoldersopend(ByVal strPath As String)
        Do While arrfoldersOpend.Count > icurrent_folder
            arrfoldersOpend.RemoveAt(arrfoldersOpend.Count - 1)
        Loop
        If arrfoldersOpend.Count = 0 OrElse CStr(arrfoldersOpend(arrfoldersOpend.Count - 1)) <> strPath Then arrfoldersOpend.Add(strPath)
        icurrent_folder = arrfoldersOpend.Count
        tbtnBack.Enabled = icurrent_folder > 1
        tbtnForward.Enabled = False
    End Sub

    ''' <summary>The loader of a document into the preview panel (LoadDocument_Delegate).</summary>
    Private Sub PreviewDocument(ByVal strFileId As String)
        Dim ms As New MemoryStream
        If DownloadFile(IO.Path.GetFileName(strFileId), strFileId, False, False, ms, False, False) Then
            blnPrevDoc = True
            pictbtmpanel.Image = ShowThumbnails(createthumbnailDevexpressFileStream(ms, WT, HT, 0, 1))
        End If
    End Sub
#End Region

#Region " The cabinet tree "
    ''' <summary>A root node of the tree by its tag (DV, WORKFLOW, MW, SHAREDSPACE).</summary>
    Public Function Getnode(ByVal strTag As String) As TreeListNode
        For Each node As TreeListNode In trvExplorer.Nodes
            If CStr(node.Tag) = strTag Then Return node
        Next
        Return Nothing
    End Function

    ''' <summary>Reads a node's children again (the whole tree without a node), keeping the focus where it was.</summary>
    Public Sub RefreshTree(Optional ByVal node As TreeListNode = Nothing)
        Dim strFocused As String = If(trvExplorer.FocusedNode Is Nothing, Nothing, CStr(trvExplorer.FocusedNode("PATH")))
        If node Is Nothing Then
            objtree.FillTree()
        Else
            objtree.FillChildren(node)
        End If
        If strFocused IsNot Nothing Then
            Dim nodFocus As TreeListNode = trvExplorer.FindNodeByFieldValue("PATH", strFocused)
            If nodFocus IsNot Nothing Then trvExplorer.SetFocusedNode(nodFocus)
        End If
    End Sub

    Private Sub trvExplorer_BeforeExpand(ByVal sender As Object, ByVal e As BeforeExpandEventArgs) Handles trvExplorer.BeforeExpand
        objtree.FillChildrenOnce(e.Node)
    End Sub

    ''' <summary>A node chosen in the tree is shown in the grid of the selected tab; the menus follow it.</summary>
    Private Sub trvExplorer_FocusedNodeChanged(ByVal sender As Object, ByVal e As FocusedNodeChangedEventArgs) Handles trvExplorer.FocusedNodeChanged
        Try
            If e.Node Is Nothing OrElse blnLockFocusChange Then Exit Sub
            WaitCursor()
            blnClickOnGrid = False
            objtree.FillChildrenOnce(e.Node)
            ' The calendar's node opens the calendar (as its favourite does); leaving it or a search, the tree is the explorer's again.
            If CStr(e.Node.Tag) = "Calendar" Then
                setModuleContext("Calendar")
            ElseIf strModule = "Calendar" OrElse strModule = "Search" Then
                setModuleContext("Explorer")
            End If
            FillTabPage()
            MenuEnableDisable(CStr(e.Node.Tag))
            StatusbarDisplay()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            If show_error Then MsgBox(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>The counts of open workflow steps of the user in the workflow nodes of the tree.</summary>
    Public Sub GetWorkflowIndicators()
        Try
            Dim node As TreeListNode = trvExplorer.FindNodeByFieldValue("PATH", "WFLOWATM")
            If node Is Nothing Then Exit Sub
            Dim intOpen As Integer = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFINSTANCEDDETAILS WHERE ','+PARTICIPANTS+',' LIKE @P0 AND COMPLETED=0", New ArrayList From {"@P0"}, New ArrayList From {"%," & strUserId & ",%"}))
            Dim strBase As String = CStr(node.GetValue(0)).Split("("c)(0).Trim
            node.SetValue(0, If(intOpen > 0, strBase & " (" & intOpen & ")", strBase))
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

End Class
