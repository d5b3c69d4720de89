' Shows the documents and user-action history of one workflow instance linked to a file. The
' constructor sets up two attachment browsers and a hidden floating list box, and Load fills the
' workflow lookup either from the one instance passed in or from every workflow found for the
' file. Each change of the lookup value reloads the workflow documents, the reference documents
' and the action grid. Clicking a row's attachment cell toggles the floating list of that action's
' documents. The double-click and context-menu handlers set strAttachType first, so
' miView_ItemClick knows which browser's focused item to open.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Menu
Imports MelranexBL.MelranexWorkflow
Imports DVCommon.ModMain
Public Class frmWFDocsList
    ''' <summary>
    ''' File whose workflows fill the lookup when no instance id was given.
    ''' </summary>
    Private FileId As String
    ''' <summary>
    ''' -1 means no particular instance; Load then lists every workflow for FileId.
    ''' </summary>
    Private WFInstanceID As Integer
    ''' <summary>
    ''' Holds "WFDOCS" or "REFDOCS", set just before miView_ItemClick runs or the popup menu opens;
    ''' any other value makes miView_ItemClick do nothing.
    ''' </summary>
    Private strAttachType As String
    ''' <summary>
    ''' Floating list created in code rather than in the designer, and hidden until an attachment
    ''' cell is clicked. Form clicks, focus moves and clicks outside that cell hide it again.
    ''' </summary>
    Friend WithEvents lstbox As New DevExpress.XtraEditors.ImageListBoxControl
    ''' <summary>
    ''' Picture editor for the ATTACHMENT grid column; it is added to the grid's repository in the
    ''' constructor so the column can use it.
    ''' </summary>
    Private WithEvents btndocsAttached As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit

    Public Sub New(ByVal FileId As String, Optional ByVal WFInstanceID As Integer = -1)
        InitializeComponent()
        lstbox.Visible = False
        ' The width of 120 matches the -122 offset applied when the list is placed in
        ' btndocsattached_Click.
        lstbox.Size = New System.Drawing.Size(120, 95)
        lstbox.ImageList = objMain.imglstmain
        GroupControl1.Controls.Add(lstbox)

        gdUserActions.RepositoryItems.Add(btndocsAttached)
        ' A single space keeps rows without attachments blank instead of showing default null
        ' text.
        btndocsAttached.NullText = " "

        dvAttachDocs.ConnectionString = connectionString
        dvAttachDocs.UserID = strUserId
        dvAttachDocs.AllowDelete = False
        dvAttachDocs.ShowLinkButton = False
        dvAttachDocs.UserControlMode = dvAttachment.dvAttachment.BrowseMode.WorkFlow_List
        dvAttachDocs.ShowItemBorder = False

        dvAttachRefDoc.ConnectionString = connectionString
        dvAttachRefDoc.UserID = strUserId
        dvAttachRefDoc.AllowDelete = False
        dvAttachRefDoc.ShowLinkButton = False
        dvAttachRefDoc.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Browse
        dvAttachRefDoc.ShowItemBorder = False

        ' The ids are only stored here, and Load reads them afterwards to choose how the lookup is
        ' filled.
        Me.FileId = FileId
        Me.WFInstanceID = WFInstanceID
    End Sub

    Private Sub frmWFDocsList_Click(sender As Object, e As EventArgs) Handles Me.Click
        lstbox.Visible = False
    End Sub

    Private Sub frmWFDocsList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            If WFInstanceID <> -1 Then

                ' The display text joins the workflow name with INITIATEDATE converted using SQL
                ' Server style 100, so the user sees the name and its start date.
                Dim dtWF As DataTable = objDB.cmdDataTable("SELECT WFNAME,INSTANCEID,WFNAME + ' [' + CONVERT(VARCHAR,INITIATEDATE,100) + ']' WFINSTANCE FROM WFINSTANCEMASTER_LOG WHERE INSTANCEID=" & WFInstanceID)

                lkpWF.Properties.DataSource = dtWF
                lkpWF.Properties.PopulateColumns()
                lkpWF.Properties.DisplayMember = "WFINSTANCE"
                lkpWF.Properties.ValueMember = "INSTANCEID"
                lkpWF.Properties.Columns("INSTANCEID").Visible = False
                lkpWF.Properties.Columns("WFNAME").Visible = False
                lkpWF.Properties.ShowHeader = False

                ' With exactly one row, the drop-down button is removed and the row is selected.
                ' Setting EditValue raises EditValueChanged, which loads the history. With no rows
                ' or several rows nothing is selected, so nothing loads.
                If dtWF.Rows.Count = 1 Then
                    lkpWF.Properties.Buttons.Clear()
                    lkpWF.EditValue = dtWF.Rows(0).Item("INSTANCEID")
                End If

            Else


                FillWorkflowLookup()

            End If

        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Unlike the single-instance path, this selects the first workflow whenever there is at least
    ''' one. The drop-down button is removed only when exactly one exists.
    ''' </summary>
    Private Sub FillWorkflowLookup()
        Dim wf As New Workflow
        Dim dtWF As DataTable

        Try
            dtWF = wf.GetWorkflowByFileID(FileId)

            lkpWF.Properties.DataSource = dtWF
            lkpWF.Properties.PopulateColumns()
            lkpWF.Properties.DisplayMember = "WFINSTANCE"
            lkpWF.Properties.ValueMember = "INSTANCEID"
            lkpWF.Properties.Columns("INSTANCEID").Visible = False
            lkpWF.Properties.ShowHeader = False

            If dtWF.Rows.Count > 0 Then
                lkpWF.EditValue = dtWF.Rows(0).Item("INSTANCEID")
            End If
            If dtWF.Rows.Count = 1 Then
                lkpWF.Properties.Buttons.Clear()
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Workflow, ex)
        End Try
    End Sub

    Private Sub lkpWF_EditValueChanged(sender As Object, e As EventArgs) Handles lkpWF.EditValueChanged
        Try
            ' EditValue is passed as Object and converted to Integer by the call. Conversion and
            ' query errors land in the Catch below and are only logged.
            FillStepTransitionHistory(lkpWF.EditValue)
        Catch ex As Exception
            WriteLogError(LogLocation.Workflow, ex)
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Fills, in order, the workflow document browser, the reference document browser and the
    ''' action grid. Each browser is cleared before it is refilled, so switching instances never
    ''' mixes items.
    ''' </summary>
    Private Sub FillStepTransitionHistory(ByVal InstanceID As Integer)
        Dim strWFDocsId As String
        Dim strWFDocs As String
        Dim dtAttachInfo As DataTable
        Dim dtWF As DataTable
        Try
            WaitCursor()

            ' DOCIDS is a comma-separated id list, and the value "-1" means the instance has no
            ' documents.
            strWFDocsId = objDB.cmdExecuteScalar("SELECT DOCIDS FROM WFINSTANCEMASTER_LOG WHERE INSTANCEID=" & InstanceID, False).ToString()
            dvAttachDocs.ClearAttachment()
            If Not strWFDocsId = "-1" Then

                For Each fileId As String In strWFDocsId.Split(",").ToList()
                    ' Ids starting with "FL" are resolved through CONTAINER; all others are
                    ' treated as folders and resolved through FOLDERSTRUCTURE.
                    If fileId.StartsWith("FL") Then
                        strWFDocs = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & fileId.Replace("'", "''") & "'", False)
                    Else
                        strWFDocs = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FOLDERID,'X') AS FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & fileId.Replace("'", "''") & "'", False)
                    End If
                    dvAttachDocs.AddListItem(strWFDocs, fileId, "")
                Next
            End If

            ' Each row's S column holds a comma-separated list of file ids. Null rows are skipped,
            ' and ids whose name lookup returns "-1" are left out of the browser.
            dtAttachInfo = objDB.cmdDataTable("SELECT  S FROM DBO.WF_GETREFDOCSLIST(" & InstanceID & ")")
            dvAttachRefDoc.ClearAttachment()
            For i As Int16 = 0 To dtAttachInfo.Rows.Count - 1
                If Not IsDBNull(dtAttachInfo.Rows(i)("S")) Then
                    For Each fileId As String In dtAttachInfo.Rows(i)("S").ToString().Split(",").ToList()
                        strWFDocs = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & fileId.Replace("'", "''") & "'", False)
                        If Not strWFDocs = "-1" Then dvAttachRefDoc.AddListItem(strWFDocs, fileId, "")
                    Next
                End If
            Next

            arrParam = New ArrayList()
            arrValue = New ArrayList()
            arrParam.Add("INSTANCEID")
            arrValue.Add(InstanceID)

            dtWF = objDB.storeProcedureDataTable("WF_GETWFDOCSLIST", arrParam, arrValue, Nothing)
            ' The column is typed Object so one column can hold either an image or an empty
            ' string. Rows with an ATTACHDOCSID get image 4 from imglstTaskAttributes as the
            ' paper-clip marker.
            dtWF.Columns.Add("ATTACHMENT", Type.GetType("System.Object"))
            For Each drW As DataRow In dtWF.Rows
                If Not drW("ATTACHDOCSID") Is DBNull.Value Then
                    drW("ATTACHMENT") = objMain.imglstTaskAttributes.Images(4)
                Else
                    drW("ATTACHMENT") = ""
                End If
            Next
            ' Every column named below must exist in the procedure's result. If one is missing,
            ' the exception is logged and the grid is left partly configured.
            gdUserActions.DataSource = dtWF
            gvUserActions.PopulateColumns()
            gvUserActions.BestFitColumns()

            gvUserActions.Columns("ATTACHMENT").ColumnEdit = btndocsAttached
            gvUserActions.Columns("ATTACHMENT").OptionsColumn.ShowCaption = False

            gvUserActions.Columns("ATTACHDOCSID").Visible = False
            gvUserActions.Columns("USERACTIONID").Visible = False
            gvUserActions.Columns("PROCESSID").Visible = False
            ' The raw name list stays hidden because btndocsattached_Click splits it.
            ' ATTACHDOCSNAME_SEP is the column shown to the user.
            gvUserActions.Columns("ATTACHDOCSNAME").Visible = False
            gvUserActions.Columns("ACTIONDATE").DisplayFormat.FormatType = FormatType.DateTime
            gvUserActions.Columns("ACTIONDATE").DisplayFormat.FormatString = "g"

            gvUserActions.Columns("ACTIONBY").Caption = My.Resources.clsGrid_WFCap_ActionBy
            gvUserActions.Columns("ACTIONDATE").Caption = My.Resources.clsGrid_WFCap_ActionDt
            gvUserActions.Columns("TRANSITIONNAME").Caption = My.Resources.clsGrid_WFCap_Transition
            gvUserActions.Columns("COMMENTS").Caption = My.Resources.clsGrid_WFCap_Comment
            gvUserActions.Columns("ATTACHDOCSNAME_SEP").Caption = My.Resources.clsGrid_WFCap_WFDocName
            gvUserActions.Columns("ATTACHDOCSNAME").Caption = My.Resources.clsGrid_WFCap_WFDocName
            gvUserActions.Columns("STEPNAME").Caption = My.Resources.clsGrid_WFCapDet_StepName

            ' Puts the attachment marker first, then the document names, who acted and when, the
            ' comments, the transition and the step.
            gvUserActions.Columns("ATTACHMENT").VisibleIndex = 0
            gvUserActions.Columns("ATTACHDOCSNAME_SEP").VisibleIndex = 1
            gvUserActions.Columns("ACTIONBY").VisibleIndex = 2
            gvUserActions.Columns("ACTIONDATE").VisibleIndex = 3
            gvUserActions.Columns("COMMENTS").VisibleIndex = 4
            gvUserActions.Columns("TRANSITIONNAME").VisibleIndex = 5
            gvUserActions.Columns("STEPNAME").VisibleIndex = 6

            gvUserActions.Columns("ATTACHMENT").Width = 20
            gvUserActions.Columns("ATTACHDOCSNAME_SEP").Width = 200
            gvUserActions.Columns("COMMENTS").Width = 150

        Catch ex As Exception
            WriteLogError(LogLocation.Workflow, ex)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the focused item of whichever browser strAttachType names. The double-click handlers
    ''' also call it directly, passing Nothing for both arguments.
    ''' </summary>
    Private Sub miView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles miView.ItemClick
        Try
            WaitCursor()
            If strAttachType = "WFDOCS" Then
                FileOpenCommon(Me.dvAttachDocs.GetFocusedItem.AttachmentID, Me.dvAttachDocs.GetFocusedItem.AttachmentName, False, False)
            ElseIf strAttachType = "REFDOCS" Then
                FileOpenCommon(Me.dvAttachRefDoc.GetFocusedItem.AttachmentID, Me.dvAttachRefDoc.GetFocusedItem.AttachmentName, False, False)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub dvAttachDocs_DoubleClickItem(e As EventArgs) Handles dvAttachDocs.DoubleClickItem
        Try
            ' The type must be set before the call, because miView_ItemClick reads it to pick the
            ' browser.
            strAttachType = "WFDOCS"
            miView_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        End Try
    End Sub
    Private Sub dvAttachRefDoc_DoubleClickItem(e As EventArgs) Handles dvAttachRefDoc.DoubleClickItem
        Try
            strAttachType = "REFDOCS"
            miView_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        End Try
    End Sub

    Private Sub dvAttachRefDoc_ShowItemContext(e As dvAttachment.dvAttachment.FocusArg) Handles dvAttachRefDoc.ShowItemContext
        Try
            ' Setting the type before showing the menu makes its View item act on this browser.
            strAttachType = "REFDOCS"
            PopupMenu1.ShowPopup(Control.MousePosition)
        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        End Try
    End Sub

    Private Sub dvAttachDocs_ShowItemContext(e As dvAttachment.dvAttachment.FocusArg) Handles dvAttachDocs.ShowItemContext
        Try
            strAttachType = "WFDOCS"
            PopupMenu1.ShowPopup(Control.MousePosition)
        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the list whenever the focused cell or row changes keeps it from showing another row's
    ''' documents.
    ''' </summary>
    Private Sub gvUserActions_FocusedColumnChanged(sender As Object, e As FocusedColumnChangedEventArgs) Handles gvUserActions.FocusedColumnChanged
        lstbox.Visible = False
    End Sub

    Private Sub gvUserActions_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvUserActions.FocusedRowChanged
        lstbox.Visible = False
    End Sub

    ''' <summary>
    ''' Toggles the floating list. A second click while it is visible hides it, and a row without
    ''' ATTACHDOCSID hides it too. The null check uses the clicked row handle, but the values are
    ''' read from the focused row.
    ''' </summary>
    Private Sub btndocsattached_Click(ByRef GVWF As GridView, ByVal ROWHNDL As Integer, ByVal LOCATION As System.Drawing.Point)

        Try
            If Not GVWF.GetRowCellValue(ROWHNDL, "ATTACHDOCSID") Is DBNull.Value Then
                If Not lstbox.Visible Then
                    Dim dtAttachInfo As New DataTable
                    ' Ids are split on commas and names on "♠", and the two arrays are paired by
                    ' position. For example, ids "FL7,42" with names "a.pdf♠Reports" give a row
                    ' a.pdf with the icon for ".pdf" and a row Reports with icon 0.
                    Dim arrDocID() As String = GVWF.GetFocusedRowCellValue("ATTACHDOCSID").ToString.Split(",")
                    Dim arrDocName() As String = GVWF.GetFocusedRowCellValue("ATTACHDOCSNAME").ToString.Split("♠")
                    dtAttachInfo.Columns.Add("NAME")
                    dtAttachInfo.Columns.Add("ID")
                    dtAttachInfo.Columns.Add("ICON", Type.GetType("System.Object"))
                    Dim drAttach As DataRow
                    ' The loop runs over the name count, so each name needs an id at the same
                    ' index.
                    For i As Integer = 0 To arrDocName.Count - 1
                        drAttach = dtAttachInfo.NewRow
                        If arrDocID(i).StartsWith("FL") Then
                            Dim strExtension As String = ""
                            strExtension = System.IO.Path.GetExtension(arrDocName(i))
                            drAttach("ICON") = GetIconIDX(strExtension, 0, 0, False)
                        Else
                            drAttach("ICON") = 0
                        End If
                        drAttach("NAME") = arrDocName(i)
                        drAttach("ID") = arrDocID(i)
                        dtAttachInfo.Rows.Add(drAttach)
                    Next
                    dtAttachInfo.AcceptChanges()
                    lstbox.DataSource = dtAttachInfo
                    lstbox.ImageIndexMember = "ICON"
                    lstbox.DisplayMember = "NAME"
                    lstbox.ValueMember = "ID"
                    ' The caller passes the mouse X plus the list width of 120. Subtracting 122
                    ' therefore places the list 2 pixels left of the pointer and 15 pixels below
                    ' it.
                    lstbox.Location = New System.Drawing.Point(LOCATION.X - 122, LOCATION.Y + 15)
                    lstbox.BringToFront()
                    lstbox.Visible = True
                Else
                    lstbox.Visible = False
                End If
            Else
                lstbox.Visible = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        End Try
    End Sub

    Private Sub lstbox_DoubleClick(sender As Object, e As EventArgs) Handles lstbox.DoubleClick
        Try
            ' The selected id is wrapped in a one-element array, the form clsFile.FileOpen takes.
            Dim r As Object = New String() {lstbox.SelectedValue}
            If Not r Is Nothing Then

                If r(0).ToString.StartsWith("FL") Then
                    clsFile.FileOpen(False, "", r, False, False)
                Else
                    ' Non-file ids are opened as locations. When OpenLocation reports success,
                    ' setting DialogResult closes the form if it was shown as a dialog.
                    If OpenLocation(r(0)) Then
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If
                End If
            End If
            ' The list is hidden after every double-click, whether or not anything opened.
            lstbox.Visible = False
        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Hit-tests the mouse-up point. Only a click in the ATTACHMENT column of a data row
    ''' (non-negative handle) opens the list, and any other click hides it.
    ''' </summary>
    Private Sub gvUserActions_MouseUp(sender As Object, e As MouseEventArgs) Handles gvUserActions.MouseUp
        Try
            Dim View As GridView = TryCast(sender, GridView)
            Dim hitInfo As GridHitInfo = New GridHitInfo
            hitInfo = View.CalcHitInfo(New System.Drawing.Point(DXMouseEventArgs.GetMouseArgs(e).X, DXMouseEventArgs.GetMouseArgs(e).Y))
            If hitInfo.Column Is View.Columns("ATTACHMENT") And hitInfo.RowHandle >= 0 Then
                ' Adding the list width here is offset by the -122 in btndocsattached_Click.
                btndocsattached_Click(View, hitInfo.RowHandle, New System.Drawing.Point(e.Location.X + lstbox.Width, e.Location.Y))
            Else
                lstbox.Visible = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.General, ex)
        End Try
    End Sub


End Class
