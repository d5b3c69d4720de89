Imports System.IO

''' <summary>
''' Acts on the import library's reply (clsIPC.ReturnMessageIPC) to a request of the Outlook add-in.
''' The replies are '|'-separated, a code first: DVSO|1 (the saved items or attachments were filed),
''' DVAF|1|folder|0&lt;name1&lt;name2 (vault files copied into folder, to be attached to the mail open
''' in the active inspector) or DVAF|0. ReceiveIPCMessage is True when the request was done.
''' </summary>
Public Class clsReceiveIPC

    Public Function ReceiveIPCMessage(ByVal strMessage As String) As Boolean
        Try
            If String.IsNullOrEmpty(strMessage) Then Return False
            Dim parts() As String = strMessage.Split("|"c)
            Dim blnDone As Boolean = parts.Length > 1 AndAlso parts(1) = "1"
            Select Case parts(0)
                Case "DVSO"
                Case "DVAF"
                    If blnDone AndAlso parts.Length > 3 Then
                        Dim mail As Object = objApplication.ActiveInspector().CurrentItem
                        Dim names() As String = parts(3).Split("<"c)
                        For i As Integer = 1 To names.Length - 1
                            If names(i) <> "" Then mail.Attachments.Add(Path.Combine(parts(2), names(i)))
                        Next
                    End If
                Case Else
                    Return False
            End Select
            Return blnDone
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function
End Class
