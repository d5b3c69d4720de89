Imports System.Reflection

' What the page tests share: the server manager on the test database DVSBTEST (DB_NAME and
' DB_PASSWORD override it), a form's own handlers called by name, and the answer given to the
' message boxes and dialogs a handler opens.
Public Module TestSupport
    Public ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Public ReadOnly Db As String = If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST")

    ''' <summary>Connects the program (objDB, connectionString) to the test database as the administrator UR0001.</summary>
    Public Sub Connect()
        DVCommon.connectionString = "Data Source=localhost;Initial Catalog=" & Db & ";User ID=DVSBSA;Password=" & Pwd
        DVCommon.dbPwd = Pwd
        DVCommon.objDB = New DBOperation.clsSQLDBOperation(DVCommon.connectionString)
        MelranexBL.mainmodule.ConnectionString = DVCommon.connectionString
        DVCommon.strUserId = "UR0001"
    End Sub

    Public Function Scalar(ByVal strSql As String) As String
        Return CStr(DVCommon.objDB.cmdExecuteScalar(strSql, False))
    End Function

    Public Sub Exec(ByVal strSql As String)
        DVCommon.objDB.cmdExecuteNonQuery(strSql)
    End Sub

    ''' <summary>
    ''' The console as 009_ServerApplication/start makes it: the server key the start writes (the data
    ''' folder strStore, the database strDb), the database opened, frmServer shown; its login is
    ''' answered with the administrator's name and each password in turn, each refusal box first
    ''' handed to onRefusal (then OK), a password of Nothing cancels the login.
    ''' </summary>
    Public Function StartConsole(ByVal strStore As String, ByVal strDb As String, ByVal passwords() As String, Optional ByVal onRefusal As Action(Of Form) = Nothing) As Server_Application.frmServer
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        key.SetValue("Server", "127.0.0.1") : key.SetValue("DBName", strDb) : key.SetValue("DBUser", "DVSBSA")
        key.SetValue("DBpwd", DVCommon.EncryptString(Pwd)) : key.SetValue("DocsLocation", strStore) : key.SetValue("InstallDBbyUs", "True")
        Server_Application.frmServer.ReadServerKey()
        DVCommon.objDB = New DBOperation.clsSQLDBOperation(DVCommon.connectionString)
        Dim frm As New Server_Application.frmServer
        Dim n As Integer
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If Not f.Modal OrElse Not f.Visible Then Continue For
                                       Dim login As Server_Application.frmUserInformation = TryCast(f, Server_Application.frmUserInformation)
                                       If login IsNot Nothing Then
                                           login.txtUserName.Text = "admin"
                                           login.txtPassword.Text = passwords(n)
                                           login.DialogResult = If(passwords(n) Is Nothing, DialogResult.Cancel, DialogResult.OK)
                                           n += 1
                                       ElseIf onRefusal IsNot Nothing AndAlso f.Tag Is Nothing Then
                                           f.Tag = True
                                           onRefusal(f)
                                       Else
                                           f.DialogResult = DialogResult.OK
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            frm.Show()
        Finally
            timer.Dispose()
        End Try
        Return frm
    End Function

    ''' <summary>Opens a page of the started console as a click on its node in the page tree does.</summary>
    Public Sub OpenPage(ByVal frm As Server_Application.frmServer, ByVal strTag As String)
        For Each group As DevExpress.XtraTreeList.Nodes.TreeListNode In frm.trvleft.Nodes
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In group.Nodes
                If CStr(node.Tag) = strTag Then frm.trvleft.FocusedNode = node
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs an action; each modal window it opens is handed once to the handler, which answers it as
    ''' a user would (from the window's own message loop, so the windows it opens in turn are handed
    ''' on too).
    ''' </summary>
    Public Sub Handling(ByVal action As Action, ByVal handler As Action(Of Form))
        Dim handled As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If f.Modal AndAlso f.Visible AndAlso handled.Add(f) Then f.BeginInvoke(Sub() Answer(f, handler))
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A left click at a point of a control (its client coordinates) as the mouse gives it: the
    ''' control drawn there on its window (the innermost visible one) gets the press and the release.
    ''' </summary>
    Public Sub ClickAt(ByVal ctl As Control, ByVal pt As Point)
        Dim target As Control = ctl.FindForm()
        pt = target.PointToClient(ctl.PointToScreen(pt))
        Dim child As Control = target.GetChildAtPoint(pt, GetChildAtPointSkip.Invisible)
        While child IsNot Nothing
            pt = child.PointToClient(target.PointToScreen(pt))
            target = child
            child = target.GetChildAtPoint(pt, GetChildAtPointSkip.Invisible)
        End While
        Dim swf As Assembly = GetType(Control).Assembly
        Dim msg As Type = swf.GetType("System.Windows.Forms.Msg")
        Dim post As MethodInfo = swf.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        post.Invoke(Nothing, {target.Handle, [Enum].ToObject(msg, &H201), New IntPtr(1), New IntPtr(pt.Y << 16 Or pt.X)})
        post.Invoke(Nothing, {target.Handle, [Enum].ToObject(msg, &H202), IntPtr.Zero, New IntPtr(pt.Y << 16 Or pt.X)})
        Application.DoEvents()
    End Sub

    ' Mono's file dialog makes thumbnails of the folder's pictures on a thread that calls back into this one;
    ' closed while that runs, the two wait for each other: it is let finish first.
    Private Sub Answer(ByVal f As Form, ByVal handler As Action(Of Form))
        Dim dtEnd As Date = If(f.GetType.Name = "DialogForm", Now.AddSeconds(1), Now)
        While Now < dtEnd
            Application.DoEvents()
        End While
        handler(f)
    End Sub

    ''' <summary>Calls a form's own (private) handler or routine by name.</summary>
    Public Function Invoke(ByVal target As Object, ByVal strName As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).
            First(Function(x) x.Name = strName AndAlso x.GetParameters().Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    ''' <summary>Runs an action; each modal window it opens (message boxes, dialogs) is closed with the
    ''' given answers in turn (the last one for any further window). The windows' texts are returned
    ''' (a message box's own text, which Mono's box draws, last).</summary>
    Public Function Answering(ByVal action As Action, ParamArray answers() As DialogResult) As List(Of String)
        Dim seen As New List(Of String)
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim timer As New Timer With {.Interval = 200}
        Dim n As Integer
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If before.Contains(f) OrElse Not f.Modal Then Continue For
                                       Dim message As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                       seen.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & f.Text & If(message Is Nothing, "", " " & CStr(message.GetValue(f))))
                                       f.DialogResult = answers(Math.Min(n, answers.Length - 1))
                                       n += 1
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function
End Module
