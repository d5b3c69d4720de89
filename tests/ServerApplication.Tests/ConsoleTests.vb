Imports Server_Application

' The console as the start makes it: the administrator's login (refused, cancelled) and the page tree it
' leaves.
Public Class ConsoleTests
    Private Shared ReadOnly strStore As String = IO.Path.GetTempPath()

    Private Shared Function TreeShows(ByVal frm As frmServer) As String()
        Return CType(frm.trvleft, TreeView).Nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(n.Nodes.Cast(Of TreeNode))).Select(Function(n) n.Text).ToArray
    End Function

    ' A key typed into the refusal box (an "admin" meant for the next try) reaches the box as the
    ' keyboard would put it there: a character message in the program's queue.
    Private Shared Sub TypeInto(ByVal box As Form, ByVal ch As Char)
        Dim swf As Reflection.Assembly = GetType(Control).Assembly
        swf.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(IntPtr), swf.GetType("System.Windows.Forms.Msg"), GetType(IntPtr), GetType(IntPtr)}, Nothing).
            Invoke(Nothing, {CType(box.AcceptButton, Control).Handle, [Enum].ToObject(swf.GetType("System.Windows.Forms.Msg"), &H102), New IntPtr(AscW(ch)), IntPtr.Zero})
    End Sub

    <Fact>
    Public Sub LoginAfterARefusalOpensEveryPage()
        Using frm As frmServer = StartConsole(strStore, Db, {"wrong", "Admin@2026"}, Sub(box) TypeInto(box, "i"c))
            Assert.Equal(frmServer.connMode.ServerLogin.ToString("D"), DVCommon.strConnectMode)
            Assert.Contains("Reports", TreeShows(frm))
        End Using
    End Sub

    <Fact>
    Public Sub CancelledLoginLeavesTheServicesPage()
        Using frm As frmServer = StartConsole(strStore, Db, {Nothing})
            Assert.Equal({"Server", "Services"}, TreeShows(frm))
            Assert.Same(frm.tpService, frm.tcServer.SelectedTabPage)
        End Using
    End Sub
End Class
