Imports Server_Application

' The console as the start makes it: the administrator's login (refused, cancelled), the page tree it
' leaves, the services page's Log Out and Exit, and the Active Directory page.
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

    <Fact>
    Public Sub LogOutHidesTheConsoleToTheTray()
        Using frm As frmServer = StartConsole(strStore, Db, {"Admin@2026"})
            frm.btnLogout.PerformClick()
            Assert.False(frm.Visible)
            Assert.Equal(Server_Application.My.Resources.DVSB_LogOff, frm.dvpNotifyIcon.Text)
        End Using
    End Sub

    ' Exit ends the program, so it is pressed in a second run of this test (a process of its own).
    <Fact>
    Public Sub ExitEndsTheConsole()
        If Environment.GetEnvironmentVariable("CONSOLE_EXIT_RUN") IsNot Nothing Then
            StartConsole(strStore, Db, {"Admin@2026"}).btnExit.PerformClick()
            Throw New Exception("Exit left the console running")
        End If
        Dim start As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName,
            String.Join(" ", {Environment.GetCommandLineArgs()(0), GetType(ConsoleTests).Assembly.Location, "-method", GetType(ConsoleTests).FullName & ".ExitEndsTheConsole", "-noshadow"}.Select(Function(a) """" & a & """"))) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("CONSOLE_EXIT_RUN") = "1"
        Using p As Process = Process.Start(start)
            Dim strOut As String = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(120000))
            Assert.Equal(0, p.ExitCode)
            Assert.Contains("Starting:", strOut)
            Assert.DoesNotContain("Finished:", strOut)
        End Using
    End Sub

    ' Save with the Domain box left empty (as on a new install) asks for the domain; with it filled,
    ' for the server.
    <Fact>
    Public Sub ActiveDirectorySaveAsksForTheEmptyBox()
        Using frm As frmServer = StartConsole(strStore, Db, {"Admin@2026"})
            OpenPage(frm, "AD")
            Dim boxes As Control.ControlCollection = frm.AdConfigUserControl1.Controls(0).Controls
            Dim save As Button = boxes.OfType(Of Button).Single
            Assert.EndsWith("Please enter the domain name.", Assert.Single(Answering(AddressOf save.PerformClick, DialogResult.OK)))
            boxes.OfType(Of DevExpress.XtraEditors.TextEdit).First.Text = "example.local"
            Assert.EndsWith("Please enter the server name.", Assert.Single(Answering(AddressOf save.PerformClick, DialogResult.OK)))
        End Using
    End Sub
End Class
