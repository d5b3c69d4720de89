Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

''' <summary>
''' A list of items (documents, users and groups, or local files) shown as chips with a link to add
''' more and a cross to remove one (AllowDelete). What the link adds follows UserControlMode:
''' users and groups, documents of the vault, or files of the computer (Upload). Hosts read the ids
''' (GetItemList), names (GetItemnNameList) and the focused item, and handle ItemAdded,
''' DoubleClickItem, ShowItemContext (right click) and DocumentSelectionChanged.
''' </summary>
Public Class dvAttachment
    Inherits XtraUserControl

    Public Enum UseAt
        [True]
        Contents
        Email
        WorkflowBackwardSend
        WorkflowProcess
        WorkflowUse
    End Enum

    Public Enum BrowseMode
        None
        Normal
        Browse
        Upload
        User
        Workflow
        WorkFlowParticipant
        WorkFlow_List
        WFAttachments
        WFHistory
        WFRefDOC
    End Enum

    ''' <summary>An item of the list as the events and GetFocusedItem hand it over.</summary>
    Public Class FocusArg
        Inherits EventArgs

        Public Property AttachmentID As String
        Public Property AttachmentName As String
        ''' <summary>The file's path on the computer for a local file, else the third value AddListItem was given.</summary>
        Public Property FilePath As String

        Public Sub New(ByVal strId As String, ByVal strName As String, ByVal strPath As String)
            AttachmentID = strId
            AttachmentName = strName
            FilePath = strPath
        End Sub
    End Class

    Public Event ItemAdded(ByVal e As EventArgs)
    Public Event DoubleClickItem(ByVal e As EventArgs)
    Public Event ShowItemContext(ByVal e As FocusArg)
    Public Event DocumentSelectionChanged(ByVal e As FocusArg)

    Private ReadOnly items As New List(Of FocusArg)
    Private focused As FocusArg
    Private _objDB As ParamDatabase
    Private localCount As Integer
    Private blnAllowDelete As Boolean = True
    Private WithEvents pnlItems As FlowLayoutPanel
    Private WithEvents lnkAdd As HyperLinkEdit

    Public Property ConnectionString As String
    Public Property UserID As String
    Public Property ControlUseAt As UseAt
    Public Property UserControlMode As BrowseMode = BrowseMode.Normal
    Public Property WorkflowID As String = ""
    Public Property InstanceID As Integer
    Public Property IsTriggeredByUser As Boolean
    Public Property IsAllowExternalUser As Boolean
    Public Property IsAllowReadOnlyUser As Boolean = True
    Public Property ShowDynamicIndexUser As Boolean
    Public Property ShowOnlyInitiator As Boolean
    Public Property ShowSelectAll As Boolean
    Public Property ShowWorkflowUser As Boolean
    Public Property ShowItemBorder As Boolean = True
    Public Property InnerBorderStyle As BorderStyles

    Public Property AllowDelete As Boolean
        Get
            Return blnAllowDelete
        End Get
        Set(ByVal value As Boolean)
            blnAllowDelete = value
            Redraw()
        End Set
    End Property

    Public Property ShowLinkButton As Boolean
        Get
            Return lnkAdd.Visible
        End Get
        Set(ByVal value As Boolean)
            lnkAdd.Visible = value
        End Set
    End Property

    Public Property AddLinkCaption As String
        Get
            Return CStr(lnkAdd.EditValue)
        End Get
        Set(ByVal value As String)
            lnkAdd.EditValue = value
        End Set
    End Property

    Public Property ShowItemList As Boolean
        Get
            Return pnlItems.Visible
        End Get
        Set(ByVal value As Boolean)
            pnlItems.Visible = value
        End Set
    End Property

    Public ReadOnly Property ItemCount As Integer
        Get
            Return items.Count
        End Get
    End Property

    Public Sub New()
        pnlItems = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .WrapContents = True}
        lnkAdd = New HyperLinkEdit With {.Dock = DockStyle.Right, .Width = 60, .EditValue = "Add"}
        Controls.Add(pnlItems)
        Controls.Add(lnkAdd)
        Size = New Size(300, 50)
    End Sub

    Private Function DB() As ParamDatabase
        If _objDB Is Nothing Then _objDB = New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
        Return _objDB
    End Function

    ''' <summary>Adds an item (name shown, id kept, third value: a path or tag of the host); an id already listed is not added twice.</summary>
    Public Sub AddListItem(ByVal strName As String, ByVal strId As String, ByVal strPath As String)
        If strId Is Nothing OrElse items.Exists(Function(i) i.AttachmentID = strId) Then Exit Sub
        items.Add(New FocusArg(strId, If(strName, strId), If(strPath, "")))
        Redraw()
    End Sub

    Public Sub ClearAttachment()
        items.Clear()
        focused = Nothing
        Redraw()
    End Sub

    ''' <summary>The ids, comma separated.</summary>
    Public Function GetItemList() As String
        Return String.Join(",", items.Select(Function(i) i.AttachmentID))
    End Function

    ''' <summary>The names, ♠ separated.</summary>
    Public Function GetItemnNameList() As String
        Return String.Join(ChrW(9824), items.Select(Function(i) i.AttachmentName))
    End Function

    ''' <summary>The focused (last clicked) item, else the first; Nothing when the list is empty.</summary>
    Public Function GetFocusedItem() As FocusArg
        If focused IsNot Nothing AndAlso items.Contains(focused) Then Return focused
        Return items.FirstOrDefault
    End Function

    ''' <summary>The path on the computer of an item AddFileFromLC added ("" for others).</summary>
    Public Function GetPathByID(ByVal strId As String) As String
        Dim item As FocusArg = items.FirstOrDefault(Function(i) i.AttachmentID = strId)
        Return If(item Is Nothing, "", item.FilePath)
    End Function

    ''' <summary>Asks for files of the computer and lists them (ids LC1, LC2 ... with their paths).</summary>
    Public Sub AddFileFromLC()
        Using dlg As New OpenFileDialog With {.Multiselect = True}
            If dlg.ShowDialog(FindForm) <> DialogResult.OK Then Exit Sub
            AddLocalFiles(dlg.FileNames)
        End Using
    End Sub

    Friend Sub AddLocalFiles(ByVal files As IEnumerable(Of String))
        For Each strFile As String In files
            localCount += 1
            items.Add(New FocusArg("LC" & localCount, Path.GetFileName(strFile), strFile))
        Next
        Redraw()
        RaiseEvent ItemAdded(EventArgs.Empty)
    End Sub

    ''' <summary>The add link: users and groups, vault documents or local files, as UserControlMode says.</summary>
    Public Sub lnkAddDoc_OpenLink(ByVal sender As Object, ByVal e As OpenLinkEventArgs) Handles lnkAdd.OpenLink
        Try
            If e IsNot Nothing Then e.Handled = True
            Select Case UserControlMode
                Case BrowseMode.Upload
                    AddFileFromLC()
                Case BrowseMode.WFAttachments, BrowseMode.WFRefDOC, BrowseMode.WorkFlow_List, BrowseMode.None
                    Pick(Documents(), "Documents")
                Case Else
                    Pick(UsersAndGroups(), "Users and groups")
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The users (read-only and external ones as allowed), groups and user indexes that can be added.</summary>
    Friend Function UsersAndGroups() As DataTable
        Dim dt As DataTable = DB.Table("SELECT USERID AS ID, FULLNAME AS NAME FROM USERMASTER WHERE DELFLAG='1' AND ACTIVE=1" &
                                       If(IsAllowReadOnlyUser, "", " AND READONLYUSER=0") & " ORDER BY FULLNAME")
        dt.Merge(DB.Table("SELECT GROUPID AS ID, GROUPNAME AS NAME FROM GROUPMASTER ORDER BY GROUPNAME"))
        If IsAllowExternalUser Then dt.Merge(DB.Table("SELECT USERID AS ID, FULLNAME AS NAME FROM EXTERNALUSER WHERE DELFLAG='1'"))
        If ShowDynamicIndexUser Then dt.Merge(DB.Table("SELECT PROPERTYID AS ID, PROPERTYNAME AS NAME FROM PROPERTIES WHERE UPPER(DATATYPE)='USERGROUP'"))
        Return dt
    End Function

    ''' <summary>The documents of the vault that are not deleted.</summary>
    Friend Function Documents() As DataTable
        Return DB.Table("SELECT FILEID AS ID, FILENAME AS NAME FROM CONTAINER WHERE FILEDELETEFLAG='N' ORDER BY FILENAME")
    End Function

    ''' <summary>A dialog with a checked list of choices; the checked ones are added and ItemAdded is raised.</summary>
    Private Sub Pick(ByVal dt As DataTable, ByVal strTitle As String)
        Using frm As New XtraForm
            Dim lst As New CheckedListBoxControl With {.Dock = DockStyle.Fill, .CheckOnClick = True}
            Dim chkAll As New CheckEdit With {.Dock = DockStyle.Top, .Text = "Select all", .Visible = ShowSelectAll}
            Dim pnl As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 32}
            Dim btnOk As New SimpleButton With {.Text = "OK", .Dock = DockStyle.Right, .DialogResult = DialogResult.OK}
            Dim btnCancel As New SimpleButton With {.Text = "Cancel", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
            pnl.Controls.AddRange(New Control() {btnOk, btnCancel})
            For Each dr As DataRow In dt.Rows
                If items.Exists(Function(i) i.AttachmentID = dr("ID").ToString.Trim) Then Continue For
                lst.Items.Add(New CheckedListBoxItem(dr("ID").ToString.Trim, dr("NAME").ToString))
            Next
            AddHandler chkAll.CheckedChanged, Sub()
                                                  For Each it As CheckedListBoxItem In lst.Items
                                                      it.CheckState = If(chkAll.Checked, CheckState.Checked, CheckState.Unchecked)
                                                  Next
                                              End Sub
            frm.Controls.AddRange(New Control() {lst, chkAll, pnl})
            frm.Text = strTitle
            frm.StartPosition = FormStartPosition.CenterParent
            frm.Size = New Size(320, 400)
            frm.AcceptButton = btnOk
            frm.CancelButton = btnCancel
            If frm.ShowDialog(FindForm) <> DialogResult.OK Then Exit Sub
            Dim added As Boolean = False
            For Each it As CheckedListBoxItem In lst.Items
                If it.CheckState = CheckState.Checked Then
                    items.Add(New FocusArg(CStr(it.Value), it.Description, ""))
                    added = True
                End If
            Next
            Redraw()
            If added Then RaiseEvent ItemAdded(EventArgs.Empty)
        End Using
    End Sub

    ''' <summary>One chip per item: click focuses it, double click and right click go to the host, the cross removes it.</summary>
    Private Sub Redraw()
        If pnlItems Is Nothing Then Exit Sub
        pnlItems.SuspendLayout()
        pnlItems.Controls.Clear()
        For Each item As FocusArg In items
            Dim current As FocusArg = item
            Dim chip As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .Margin = New Padding(2),
                                                  .BorderStyle = If(ShowItemBorder, BorderStyle.FixedSingle, BorderStyle.None)}
            Dim lbl As New Label With {.AutoSize = True, .Text = item.AttachmentName, .Tag = item.AttachmentID, .Cursor = Cursors.Hand}
            AddHandler lbl.MouseUp, Sub(s, a)
                                        focused = current
                                        If a.Button = MouseButtons.Right Then
                                            RaiseEvent ShowItemContext(current)
                                        Else
                                            RaiseEvent DocumentSelectionChanged(current)
                                        End If
                                    End Sub
            AddHandler lbl.DoubleClick, Sub()
                                            focused = current
                                            RaiseEvent DoubleClickItem(EventArgs.Empty)
                                        End Sub
            chip.Controls.Add(lbl)
            If blnAllowDelete Then
                Dim btnRemove As New Label With {.AutoSize = True, .Text = "×", .Cursor = Cursors.Hand}
                AddHandler btnRemove.Click, Sub()
                                                items.Remove(current)
                                                Redraw()
                                                RaiseEvent ItemAdded(EventArgs.Empty)
                                            End Sub
                chip.Controls.Add(btnRemove)
            End If
            pnlItems.Controls.Add(chip)
        Next
        pnlItems.ResumeLayout()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _objDB IsNot Nothing Then
            _objDB.Dispose()
            _objDB = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
