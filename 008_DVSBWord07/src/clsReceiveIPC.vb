Imports System.IO

''' <summary>
''' Acts on the import library's reply (clsIPC.ReturnMessageIPC) to a request of the add-in. The
''' replies are '|'-separated, a code first: DVSV|src|idpath|id|1|param (saved into the vault;
''' DVSV||||0 cancelled, DVSV||||2 kept local), DVCI|1|id|mode (checked in) or DVCI|0|id|mode|local
''' (not checked in; the add-in adds the local path of the document it closed), DVUC|1|local (checkout
''' undone) or DVUC|0, DVCO|1|local|id|viewid|viewpath|[ALLREADYCHECKOUT] (checked out to local; a
''' document opened to view it is replaced) or DVCO|0[|why], DVVF|1|local|id|[INUSE] (a copy to
''' view) or DVVF|0. ReceiveIPCMessage is True when the request was done.
''' </summary>
Public Class clsReceiveIPC

    Public Function ReceiveIPCMessage(ByVal strMessage As String) As Boolean
        Try
            If String.IsNullOrEmpty(strMessage) Then Return False
            Dim parts() As String = strMessage.Split("|"c)
            Dim blnDone As Boolean = parts.Length > 1 AndAlso parts(1) = "1"
            Select Case parts(0)
                Case "DVSV"
                    Return parts.Length > 4 AndAlso parts(4) = "1"
                Case "DVCI"
                    If blnDone Then
                        For Each strLocal As String In New ArrayList(ArrCheckOutDocument.Keys)
                            If CStr(ArrCheckOutDocument(strLocal)) = parts(2) Then RemoveHashTableData(ArrCheckOutDocument, strLocal, False)
                        Next
                        RemoveCheckOutXML(parts(2))
                    ElseIf parts.Length > 4 AndAlso File.Exists(parts(4)) Then
                        objApplication.Documents.Open(parts(4))
                    End If
                Case "DVUC"
                    If blnDone Then
                        RemoveHashTableData(ArrCheckOutDocument, parts(2), False)
                    End If
                Case "DVCO"
                    If blnDone Then
                        If parts(5) <> "" Then
                            CloseDocument(parts(5))
                            RemoveHashTableData(ArrOpenDocument, parts(5), False)
                        End If
                        AddHashTableData(ArrCheckOutDocument, parts(2), parts(3))
                        objApplication.Documents.Open(parts(2))
                    ElseIf parts.Length > 2 AndAlso parts(2) <> "" Then
                        MsgBox(parts(2), MsgBoxStyle.Information, strDVTitleClient)
                    End If
                Case "DVVF"
                    If blnDone Then
                        AddHashTableData(ArrOpenDocument, parts(2), parts(3))
                        objApplication.Documents.Open(parts(2), ReadOnly:=True)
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

    ''' <summary>Closes the open document at that path, without saving (a copy that was only viewed).</summary>
    Private Sub CloseDocument(ByVal strPath As String)
        For Each doc As Object In objApplication.Documents
            If String.Equals(doc.FullName, strPath, StringComparison.OrdinalIgnoreCase) Then
                doc.Close(False)
                Exit For
            End If
        Next
    End Sub
End Class
