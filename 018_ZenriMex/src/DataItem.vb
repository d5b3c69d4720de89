' Pairs a display name with a data value and an optional description, all set once in the
' constructor and read back through three accessors. ToString returns the name, so any list that
' shows items through ToString displays it, while GetData and GetDesc give the value and
' description of the chosen item.
Imports DevExpress.XtraEditors
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Public Class DataItem
    Private ItemData As String
    Private Name As String
    Private Name1 As String
    ''' <summary>
    ''' The description defaults to Nothing, so GetDesc returns Nothing when it is omitted.
    ''' </summary>
    Public Sub New(ByVal NameArgument As String, ByVal Value As String, Optional ByVal Name1Argument As String = Nothing)
        Try
            Name = NameArgument
            ItemData = Value
            Name1 = Name1Argument
        Catch ex As Exception
            ' The exception appears in a message box only when the shared show_error flag is True;
            ' otherwise it is silently swallowed.
            If [DVCommon].[ModMain].show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Public Overrides Function ToString() As String
        Dim ret As String
        Try
            ret = Name
        Catch ex As Exception
            If [DVCommon].[ModMain].show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Returns the value passed to the constructor, which is separate from the displayed name.
    ''' </summary>
    Public Function GetData() As String
        Dim ret As String
        Try
            ret = ItemData
        Catch ex As Exception
            If [DVCommon].[ModMain].show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return ret
    End Function
    Public Function GetDesc() As String
        Dim ret As String
        Try
            ret = Name1
        Catch ex As Exception
            If [DVCommon].[ModMain].show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return ret
    End Function
End Class
