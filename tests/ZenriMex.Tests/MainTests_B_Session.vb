Imports System.Windows.Forms

' The main window as the MainTests_B_* tests use it: the administrator signed in (FormsAMSession),
' the window made and shown (loaded) on the test database, a cabinet of the test's own with its
' documents (content in CONTAINER.DOCUMENT) shown in the grid, and a row chosen as a user would.
' The window of other tests and their icon keys come back when it is closed.
Friend Class MainBWindow
    Implements IDisposable

    Friend ReadOnly Frm As ZenriMex.frmMain
    Friend ReadOnly CabinetId As String
    Private ReadOnly previous As ZenriMex.frmMain
    Private ReadOnly icons As ArrayList

    Friend Sub New(Optional ByVal strCabinet As String = "Main B")
        Start()
        ZenriMex.ClientStart.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = 'UR0001'").Rows(0))
        If ZenriMex.MainModule.mySocket Is Nothing Then
            ZenriMex.MainModule.strServerName = "127.0.0.1"
            ZenriMex.MainModule.mySocket = New ZenriMex.clsClientSocket
        End If
        CabinetId = NewCabinet(Unique(strCabinet))
        previous = ZenriMex.MainModule.objMain
        icons = DirectCast(ZenriMex.MainModule.IconArrayMain.Clone(), ArrayList)
        Frm = New ZenriMex.frmMain
        ZenriMex.MainModule.objMain = Frm
        Frm.Show()
        WaitFor(Function() Frm.tcmain.SelectedTabPage IsNot Nothing)
        ' Folders other tests leave without an owner stop the window's load before its first tab.
        If Frm.tcmain.SelectedTabPage Is Nothing Then
            Frm.AddTabPage()
            Frm.tcmain.SelectedTabPageIndex = 0
        End If
    End Sub

    ''' <summary>A document of the cabinet (or of the folder given) with that content.</summary>
    Friend Function AddDocument(ByVal strName As String, ByVal content As Byte(), Optional ByVal strFolder As String = Nothing) As String
        Dim strId As String = ("FL" & Guid.NewGuid.ToString("N").ToUpperInvariant).Substring(0, 10)
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG, FILECREATEDDATE, FILEMODIFIEDDATE, SECURITYID, FILESIZE, VERSIONS, DOCUMENT) " &
             "SELECT @ID, @N, FOLDERID, 'UR0001', 0, 'N', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, SECURITYID, @S, 1, @D FROM FOLDERSTRUCTURE WHERE FOLDERID = @FD",
             "ID", strId, "N", strName, "S", content.Length, "D", content, "FD", If(strFolder, CabinetId))
        Return strId
    End Function

    ''' <summary>The cabinet chosen in the tree, its documents in the grid.</summary>
    Friend Sub ShowCabinet(ByVal intRows As Integer)
        Frm.tbtnExplorer.PerformClick()
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        WaitFor(Function()
                    node = Frm.trvExplorer.FindNodeByFieldValue("PATH", CabinetId)
                    Return node IsNot Nothing
                End Function)
        If node Is Nothing Then
            ' made after the tree was read: the vault's node is read again
            Frm.RefreshTree(Frm.Getnode("DV"))
            node = Frm.trvExplorer.FindNodeByFieldValue("PATH", CabinetId)
        End If
        Frm.trvExplorer.SetFocusedNode(node)
        WaitFor(Function() Frm.gvActiveView IsNot Nothing AndAlso Frm.gvActiveView.RowCount >= intRows)
    End Sub

    ''' <summary>The main tool bar's entry of that item clicked as a user finds it: shown (on the bar or in its overflow) and enabled.</summary>
    Friend Sub ClickBar(ByVal item As DevExpress.XtraBars.BarItem)
        Dim entry As ToolStripItem = BarEntry(item)
        If Not entry.Available OrElse Not entry.Enabled Then Throw New InvalidOperationException(item.Caption & " is not shown")
        entry.PerformClick()
    End Sub

    Friend Function BarEntry(ByVal item As DevExpress.XtraBars.BarItem) As ToolStripItem
        Return Frm.tbMain.Items.Cast(Of ToolStripItem).Single(Function(i) i.Name = item.Name)
    End Function

    ''' <summary>The grid's row of that document chosen (focused and the only one selected), the grid clicked last.</summary>
    Friend Sub SelectDocument(ByVal strId As String)
        Dim view As DevExpress.XtraGrid.Views.Base.ColumnView = Frm.gvActiveView
        Dim intRow As Integer = -1
        For i As Integer = 0 To view.RowCount - 1
            If CStr(view.GetRowCellValue(i, "ID") & "").Trim = strId Then intRow = i
        Next
        If intRow < 0 Then Throw New InvalidOperationException("no grid row for " & strId)
        view.ClearSelection()
        view.FocusedRowHandle = intRow
        view.SelectRow(intRow)
        ZenriMex.MainModule.blnClickOnGrid = True
    End Sub

    ''' <summary>Runs the window's messages until cond holds (or about 10 seconds pass).</summary>
    Friend Shared Sub WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal intSeconds As Integer = 10)
        Dim until As Date = Now.AddSeconds(intSeconds)
        Do
            Application.DoEvents()
            If cond() Then Exit Sub
            Threading.Thread.Sleep(50)
        Loop While Now < until
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnDialog.Clear()
        Frm.Dispose()
        ZenriMex.MainModule.objMain = previous
        ZenriMex.MainModule.IconArrayMain.Clear()
        ZenriMex.MainModule.IconArrayMain.AddRange(icons)
        ZenriMex.MainModule.blnClickOnGrid = False
        ZenriMex.ClientStart.EndSession()
    End Sub
End Class
