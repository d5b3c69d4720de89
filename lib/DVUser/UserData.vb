''' <summary>What the user controls share: their connection, the title of their messages and the closing of the host dialog.</summary>
Friend Module UserData

    Friend Function OpenDB(ByVal strConnection As String) As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(strConnection), connectionString, strConnection))
    End Function

    ''' <summary>The caption of the messages: the server manager's or the client's.</summary>
    Friend Function Title(ByVal place As UseAt) As String
        Return If(place = UseAt.Server, strDVTitleServer, strDVTitleClient)
    End Function

    Friend Sub Inform(ByVal owner As Control, ByVal strCode As String, ByVal place As UseAt, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Information)
        DevExpress.XtraEditors.XtraMessageBox.Show(owner.FindForm, ModMain.Message(strCode), Title(place), MessageBoxButtons.OK, icon)
    End Sub

    ''' <summary>Closes the dialog hosting a control with the given result.</summary>
    Friend Sub CloseHost(ByVal ctl As Control, ByVal result As DialogResult)
        Dim frm As Form = ctl.FindForm
        If frm Is Nothing Then Exit Sub
        frm.DialogResult = result
        If Not frm.Modal Then frm.Close()
    End Sub

    ''' <summary>The next free id of a kind: the prefix and four digits after the highest in use (UR0001 ...).</summary>
    Friend Function NextId(ByVal db As ParamDatabase, ByVal strTable As String, ByVal strColumn As String, ByVal strPrefix As String) As String
        Dim max As Integer = 0
        For Each dr As DataRow In db.Table("SELECT " & strColumn & " FROM " & strTable).Rows
            Dim strId As String = dr(0).ToString.Trim
            Dim n As Integer
            If strId.StartsWith(strPrefix, StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(strId.Substring(strPrefix.Length), n) Then max = Math.Max(max, n)
        Next
        Return strPrefix & (max + 1).ToString("0000")
    End Function

End Module
