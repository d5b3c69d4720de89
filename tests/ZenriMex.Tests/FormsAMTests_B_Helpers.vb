Imports System.Windows.Forms

' What the FormsAMTests_B_ tests share: controls a library control keeps to itself, found by type or text.
Friend Module FormsAMTests_B_Helpers
    ''' <summary>The controls of that type inside the control, in the order they stand.</summary>
    Friend Function Inside(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then found.Add(CType(c, T))
            found.AddRange(Inside(Of T)(c))
        Next
        Return found
    End Function

    ''' <summary>The button with that text inside the control.</summary>
    Friend Function ButtonOf(ByVal parent As Control, ByVal strText As String) As Button
        Return Inside(Of Button)(parent).Single(Function(b) b.Text = strText)
    End Function

    ''' <summary>
    ''' A main window of its own (objMain while it lives), shown, with the cabinet focused in its tree and the
    ''' cabinet's intRows items in the grid; ClosedMainWindow ends it.
    ''' </summary>
    Friend Function MainWindowAt(ByVal strCabinetId As String, ByVal intRows As Integer) As ZenriMex.frmMain
        ' The document server's link (which the window closes as it goes) to where no server listens.
        If ZenriMex.MainModule.mySocket Is Nothing Then
            ZenriMex.MainModule.strServerName = "127.0.0.1"
            ZenriMex.MainModule.mySocket = New ZenriMex.clsClientSocket
        End If
        ' A cabinet's focus asks the clipboard for files; its owner may be another assembly's test that no longer answers.
        Clipboard.Clear()
        Dim frm As New ZenriMex.frmMain
        ZenriMex.MainModule.objMain = frm
        frm.Show()
        WaitUntil(Function() frm.trvExplorer.Nodes.Count > 0)
        frm.trvExplorer.SetFocusedNode(frm.trvExplorer.FindNodeByFieldValue("PATH", strCabinetId))
        WaitUntil(Function() frm.gvActiveView IsNot Nothing AndAlso frm.gvActiveView.RowCount = intRows)
        Return frm
    End Function

    Friend Sub ClosedMainWindow(ByVal frm As ZenriMex.frmMain)
        frm.Dispose()
        ZenriMex.MainModule.objMain = Nothing
    End Sub

    ''' <summary>Brings the tab pages holding the control to the front (as the user picks the tab before its button).</summary>
    Friend Sub Reveal(ByVal ctl As Control)
        Dim c As Control = ctl
        While c IsNot Nothing
            If TypeOf c Is DevExpress.XtraTab.XtraTabPage AndAlso TypeOf c.Parent Is DevExpress.XtraTab.XtraTabControl Then
                CType(c.Parent, DevExpress.XtraTab.XtraTabControl).SelectedTabPage = CType(c, DevExpress.XtraTab.XtraTabPage)
            End If
            c = c.Parent
        End While
    End Sub

    ''' <summary>A control a library control keeps in a private field of that name.</summary>
    Friend Function FieldOf(Of T)(ByVal owner As Object, ByVal strName As String) As T
        Return CType(owner.GetType.GetField(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner), T)
    End Function
End Module
