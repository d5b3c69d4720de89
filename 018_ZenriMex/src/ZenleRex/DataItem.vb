' Holds a name, a data string and an optional second string, returned by ToString, GetData and
' GetDesc; each member shows any caught exception in a message box when Show_Error is True.
Imports ZenriMex
Namespace Global.ZenleRex
Public Class DataItem

    Dim ItemData As String
    Dim Name As String
    Dim Name1 As String
    ''' <summary>
    ''' When Name1Argument is omitted, Name1 stays Nothing, so GetDesc then returns Nothing.
    ''' </summary>
    Public Sub New(ByVal NameArgument As String, ByVal Value As String, Optional ByVal Name1Argument As String = Nothing)
        Try

            Name = NameArgument
            ItemData = Value
            Name1 = Name1Argument
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Public Overrides Function ToString() As String
        Try
            ' ToString returns the name, not the data, so converting an item to a string yields
            ' NameArgument.
            ToString = Name
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function GetData() As String
        Try
            GetData = ItemData
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function GetDesc() As String
        Try
            GetDesc = Name1
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

End Class
End Namespace
