Imports DevExpress.XtraTreeList.Nodes

' The main window as the frmMain job tests (MainTests_A_*) drive it: the session of FormsAMSession,
' the window shown (its Load fills the tree and the first tab), a cabinet with folders and documents
' made for the test, the tree's node focused and the grid's rows selected as the user does it.
Friend Module MainTestsA

    ''' <summary>Runs the window's messages until cond holds (or about intSeconds seconds pass).</summary>
    Friend Function WaitUntil(ByVal cond As Func(Of Boolean), Optional ByVal intSeconds As Integer = 10) As Boolean
        For i As Integer = 1 To intSeconds * 20
            Application.DoEvents()
            If cond() Then Return True
            Threading.Thread.Sleep(50)
        Next
        Return cond()
    End Function

    ''' <summary>The mouse and keys of the user (xdotool on the test's display) while the windows run their messages.</summary>
    Friend Sub Xdo(ByVal strArgs As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", strArgs) With {.UseShellExecute = False})
            WaitUntil(Function() p.HasExited, 30)
        End Using
        WaitUntil(Function() False, 1)
    End Sub

    ''' <summary>Where a part of a control is drawn, as xdotool's "mousemove x y" to it (its middle, a few pixels from its left);
    ''' the control's window is first brought on top of any other.</summary>
    Friend Function MoveTo(ByVal ctl As Control, ByVal rc As Drawing.Rectangle) As String
        ctl.TopLevelControl.BringToFront()
        Dim pt As Drawing.Point = ctl.PointToScreen(New Drawing.Point(rc.Left + Math.Min(8, rc.Width \ 2), rc.Top + rc.Height \ 2))
        Return "mousemove " & pt.X & " " & pt.Y
    End Function

    ''' <summary>The session, then the main window shown with its tree.</summary>
    Friend Function OpenMain() As ZenriMex.frmMain
        Start()
        ' The document server's link (which the window closes as it goes) to where no server listens.
        If ZenriMex.MainModule.mySocket Is Nothing Then
            ZenriMex.MainModule.strServerName = "127.0.0.1"
            ZenriMex.MainModule.mySocket = New ZenriMex.clsClientSocket
        End If
        Dim frm As New ZenriMex.frmMain
        ZenriMex.MainModule.objMain = frm
        frm.Show()
        WaitUntil(Function() frm.trvExplorer.Nodes.Count > 0)
        Return frm
    End Function

    Friend Sub CloseMain(ByVal frm As ZenriMex.frmMain)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f IsNot frm AndAlso f.Visible AndAlso f.Owner Is frm Then f.Dispose()
        Next
        frm.Dispose()
        ZenriMex.MainModule.objMain = Nothing
        OnDialog.Clear()
        Answers.Clear()
    End Sub

    Friend Function NewId(ByVal strPrefix As String) As String
        Return (strPrefix & Guid.NewGuid.ToString("N").ToUpperInvariant).Substring(0, 10)
    End Function

    ''' <summary>A subfolder (NEWFOLDER, as the new-folder dialog makes one) of a cabinet or folder.</summary>
    Friend Function NewSubfolder(ByVal strParentId As String, ByVal strName As String) As String
        Dim ret As New ArrayList
        ZenriMex.MainModule.objDB.storeProcedureNonQuery("NEWFOLDER",
            New ArrayList From {"OPERATION", "FOLDER_STATUS", "SRCFID", "UID", "FHEAD", "FNAME", "USERVALUE", "RIGHTVALUE", "ATID", "FOLDERID"},
            New ArrayList From {"IMPORT", "NEWFOLDER", DBNull.Value, "UR0001", strParentId, strName, "UR0001,", "YYYYYYYYYYYY,", "AT00000001", DBNull.Value},
            New ArrayList From {1, 1, 1, 1, 1, 1, 1, 1, 1, 2}, ret, Nothing, Nothing)
        Return ret(0).ToString.Trim
    End Function

    ''' <summary>A document of a folder, owned by the administrator, with its content, under the folder's security.</summary>
    Friend Function NewDocument(ByVal strFolderId As String, ByVal strName As String, ByVal strContent As String) As String
        Dim strId As String = NewId("FL")
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(strContent)
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, VERSIONS, VERSIONNOTE, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG, SECURITYID, AUDITID, FILECREATEDDATE, FILEMODIFIEDDATE) " &
             "SELECT @I, @N, FOLDERID, @S, 'UR0001', 1, 'first', @D, 0, 'N', 0, SECURITYID, AUDITID, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP FROM FOLDERSTRUCTURE WHERE FOLDERID = @F",
             "I", strId, "N", strName, "S", bytes.Length, "D", bytes, "F", strFolderId)
        Return strId
    End Function

    ''' <summary>The tree's node of a cabinet or folder (its id path, "\" between the ids), its parents opened as the user does.</summary>
    Friend Function FolderNode(ByVal frm As ZenriMex.frmMain, ByVal strIdPath As String) As TreeListNode
        Dim ids() As String = strIdPath.Trim("\"c).Split("\"c)
        Dim node As TreeListNode = frm.trvExplorer.FindNodeByFieldValue("PATH", ids(0))
        If node Is Nothing Then
            frm.RefreshTree(frm.Getnode("DV"))
            node = frm.trvExplorer.FindNodeByFieldValue("PATH", ids(0))
        End If
        Dim strPath As String = ids(0)
        For i As Integer = 1 To ids.Length - 1
            node.Expanded = True
            strPath &= "\" & ids(i)
            node = frm.trvExplorer.FindNodeByFieldValue("PATH", strPath)
        Next
        Return node
    End Function

    ''' <summary>The folder chosen in the tree: its folders and documents fill the grid of the tab.</summary>
    Friend Sub ShowFolder(ByVal frm As ZenriMex.frmMain, ByVal strIdPath As String)
        frm.trvExplorer.SetFocusedNode(FolderNode(frm, strIdPath))
        WaitUntil(Function() frm.gvActiveView IsNot Nothing)
        Application.DoEvents()
    End Sub

    ''' <summary>The grid's names, in the order shown.</summary>
    Friend Function GridNames(ByVal frm As ZenriMex.frmMain) As List(Of String)
        Dim names As New List(Of String)
        For i As Integer = 0 To frm.gvActiveView.RowCount - 1
            names.Add(CStr(frm.gvActiveView.GetRowCellValue(i, "NAME")))
        Next
        Return names
    End Function

    ''' <summary>The grid's rows of these names selected, the first focused, as a click (Ctrl+click) on them does.</summary>
    Friend Sub SelectRows(ByVal frm As ZenriMex.frmMain, ByVal ParamArray names() As String)
        Dim view = frm.gvActiveView
        view.ClearSelection()
        Dim blnFirst As Boolean = True
        For i As Integer = 0 To view.RowCount - 1
            If Array.IndexOf(names, CStr(view.GetRowCellValue(i, "NAME"))) < 0 Then Continue For
            If blnFirst Then view.FocusedRowHandle = i : blnFirst = False
            view.SelectRow(i)
        Next
        ZenriMex.MainModule.blnClickOnGrid = True
        frm.GridSelectionMenu(False, "E", "N", False)
    End Sub

    ''' <summary>The next folder dialog (the computer's folders) picks this folder, as the user's OK does.</summary>
    Friend Sub PickFolder(ByVal strDir As String)
        OnDialog("DialogForm") = Sub(f)
                                     Dim fld As Reflection.FieldInfo = f.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                     CType(fld.GetValue(f), FolderBrowserDialog).SelectedPath = strDir
                                     f.DialogResult = DialogResult.OK
                                 End Sub
    End Sub

    ''' <summary>The next file dialog (the computer's files) picks this file, as the user's OK does.</summary>
    Friend Sub PickFile(ByVal strFile As String)
        OnDialog("DialogForm") = Sub(f)
                                     Dim fld As Reflection.FieldInfo = f.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                     Dim dlg As Object = fld.GetValue(f)
                                     Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                                     CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = strFile
                                     CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                                 End Sub
    End Sub

    ''' <summary>Another user of the vault (a new one), who may have documents checked out.</summary>
    Friend Function NewUser(ByVal strName As String) As String
        Dim strId As String = ("UT" & Guid.NewGuid.ToString("N").ToUpperInvariant).Substring(0, 6)
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, PASSWARD, DELFLAG, ACTIVE, USERTYPE) VALUES (@I, @N, @F, @P, '1', 1, 0)",
             "I", strId, "N", strName.Replace(" ", "").ToLowerInvariant & strId.ToLowerInvariant, "F", strName, "P", DVCommon.ModMain.EncryptString("Other#Pwd1"))
        Return strId
    End Function
End Module
