Imports System.Windows.Forms

' The client as the A-M dialog tests use it: the test database DVSBTEST opened the way the client
' opens its database (DB_NAME and DB_PASSWORD override it), the administrator UR0001 signed in as the
' login does it, and every message box answered (OK, or the answer queued) with its text kept in Messages.
Friend Module FormsAMSession
    Friend ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Friend ReadOnly Db As String = If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST")
    Friend ReadOnly Messages As New List(Of String)
    Friend ReadOnly Answers As New Queue(Of DialogResult)
    ''' <summary>Run on a dialog of that type when it shows (the test's part of the dialog).</summary>
    Friend ReadOnly OnDialog As New Dictionary(Of String, Action(Of Form))
    Private answerTimer As Timer

    Friend Sub Start()
        ' Every test signs in anew and opens windows whose connections stay open in this one process, so the
        ' pool (100 by default, as SQL Server's) is made large enough for all the tests.
        ZenriMex.MainModule.connectionString = DVCommon.ModMain.GetSQLConnectionStringBuilder("localhost", "DVSBSA", Pwd, Db) & ";Max Pool Size=1000"
        ZenriMex.MainModule.objDB = New DBOperation.clsSQLDBOperation(ZenriMex.MainModule.connectionString)
        MelranexBL.mainmodule.ConnectionString = ZenriMex.MainModule.connectionString
        ' signed in as the login does it (who, administrator, the user's settings the main window reads)
        ZenriMex.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = 'UR0001'").Rows(0))
        ZenriMex.MainModule.strDBServerName = "localhost"
        ZenriMex.MainModule.dbName = Db
        ZenriMex.MainModule.dbPwd = DVCommon.ModMain.EncryptString(Pwd)
        DVCommon.ModMain.dbUserName = "DVSBSA"
        DVCommon.ModMain.show_error = False
        ' The language and the version the client's installer leaves (as 018_ZenriMex/start writes them;
        ' About, the PDF viewer's and signing window's loads read them).
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\MELRANEX\DVSB")
            If key.GetValue("LNCULTURE") Is Nothing Then key.SetValue("LNCULTURE", "en-US")
            If key.GetValue("Version") Is Nothing Then key.SetValue("Version", GetType(ZenriMex.frmAbout).Assembly.GetName.Version.ToString)
        End Using
        ' The clipboard this process answers: an earlier test assembly's owner no longer does, and the
        ' main window's paste menu asks the clipboard on every focus change.
        Clipboard.Clear()
        ' The tabs to fill again that an earlier test's window marked and left as it closed (htTabCollection, kept by the module):
        ' a new window's idle refresh would fill its own search tab from the tree instead (a client started afresh has none).
        ZenriMex.MainModule.htTabCollection.Clear()
        Messages.Clear()
        Answers.Clear()
        OnDialog.Clear()
        If answerTimer IsNot Nothing Then answerTimer.Dispose()
        answerTimer = New Timer With {.Interval = 100}
        AddHandler answerTimer.Tick, AddressOf Answer
        answerTimer.Start()
    End Sub

    ''' <summary>The main window with the icons its load gives cabinets and folders.</summary>
    Friend Sub MainWindow()
        ' A new window's icon list is empty: the keys of an earlier (loaded) window's list go with it.
        ' (a window an earlier test closed is not used again)
        If ZenriMex.MainModule.objMain Is Nothing OrElse ZenriMex.MainModule.objMain.IsDisposed Then ZenriMex.MainModule.objMain = New ZenriMex.frmMain : ZenriMex.MainModule.IconArrayMain.Clear()
        For Each key As String In {"AUM1", "AUM2"}
            If ZenriMex.MainModule.IconArrayMain.IndexOf(key) < 0 Then
                ZenriMex.MainModule.objMain.imglstmain.Images.Add(New Drawing.Bitmap(16, 16))
                ZenriMex.MainModule.IconArrayMain.Add(key)
            End If
        Next
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible Then Continue For
            If OnDialog.ContainsKey(f.GetType.Name) Then
                Dim act As Action(Of Form) = OnDialog(f.GetType.Name)
                OnDialog.Remove(f.GetType.Name)
                ' Mono's file dialog makes thumbnails of the folder's pictures on a thread that calls back into
                ' this one; closed while that runs, the two wait for each other. It is let finish first.
                If f.GetType.Name = "DialogForm" Then
                    Dim dtEnd As Date = Now.AddSeconds(1)
                    While Now < dtEnd
                        Application.DoEvents()
                    End While
                End If
                act(f)
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub

    Friend Function Scalar(ByVal sql As String, ByVal ParamArray nameValues() As Object) As String
        Dim names As New ArrayList, values As New ArrayList
        For i As Integer = 0 To nameValues.Length - 2 Step 2
            names.Add(nameValues(i))
            values.Add(nameValues(i + 1))
        Next
        Return If(ZenriMex.MainModule.objDB.cmdExecuteScalar(sql, names, values, True), "").ToString
    End Function

    Friend Sub Exec(ByVal sql As String, ByVal ParamArray nameValues() As Object)
        Dim names As New ArrayList, values As New ArrayList
        For i As Integer = 0 To nameValues.Length - 2 Step 2
            names.Add(nameValues(i))
            values.Add(nameValues(i + 1))
        Next
        ZenriMex.MainModule.objDB.cmdExecuteNonQuery(sql, names, values)
    End Sub

    ''' <summary>A new cabinet (NEWFOLDER, as the wizard makes one) owned by the administrator.</summary>
    Friend Function NewCabinet(ByVal strName As String) As String
        Dim ret As New ArrayList
        ZenriMex.MainModule.objDB.storeProcedureNonQuery("NEWFOLDER",
            New ArrayList From {"OPERATION", "FOLDER_STATUS", "SRCFID", "UID", "FHEAD", "FNAME", "USERVALUE", "RIGHTVALUE", "ATID", "FOLDERID"},
            New ArrayList From {"IMPORT", "NEWFOLDER", DBNull.Value, "UR0001", DBNull.Value, strName, "UR0001,", "YYYYYYYYYYYY,", "AT00000001", DBNull.Value},
            New ArrayList From {1, 1, 1, 1, 1, 1, 1, 1, 1, 2}, ret, Nothing, Nothing)
        Return ret(0).ToString.Trim
    End Function

    Friend Function Unique(ByVal strName As String) As String
        Return strName & " " & Guid.NewGuid.ToString("N").Substring(0, 6)
    End Function

    ''' <summary>A click on an option of the group where it is drawn (its circle), as the mouse gives it: the
    ''' control drawn there on its window (the innermost visible one) gets the press and the release.</summary>
    Friend Sub ChooseOption(ByVal group As DevExpress.XtraEditors.RadioGroup, ByVal intItem As Integer)
        Dim r As Drawing.Rectangle = group.GetItemRectangle(intItem)
        Dim target As Control = group.FindForm()
        Dim pt As Drawing.Point = target.PointToClient(group.PointToScreen(New Drawing.Point(r.X + 8, r.Y + r.Height \ 2)))
        Dim child As Control = target.GetChildAtPoint(pt, GetChildAtPointSkip.Invisible)
        While child IsNot Nothing
            pt = child.PointToClient(target.PointToScreen(pt))
            target = child
            child = target.GetChildAtPoint(pt, GetChildAtPointSkip.Invisible)
        End While
        Dim swf As Reflection.Assembly = GetType(Control).Assembly
        Dim msg As Type = swf.GetType("System.Windows.Forms.Msg")
        Dim post As Reflection.MethodInfo = swf.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        post.Invoke(Nothing, {target.Handle, [Enum].ToObject(msg, &H201), New IntPtr(1), New IntPtr(pt.Y << 16 Or pt.X)})
        post.Invoke(Nothing, {target.Handle, [Enum].ToObject(msg, &H202), IntPtr.Zero, New IntPtr(pt.Y << 16 Or pt.X)})
        Application.DoEvents()
    End Sub
End Module
