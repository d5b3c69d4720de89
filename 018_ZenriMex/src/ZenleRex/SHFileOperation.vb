Option Strict Off
Option Explicit On
Imports ZenriMex
Imports System
Imports System.Runtime.InteropServices
Imports System.IO


Namespace Global.ZenleRex
''' <summary>
''' Wraps the shell's SHFileOperation. All methods share one structure, so fields a call does not
''' set keep the previous call's values.
''' </summary>
Public Class SHFileOperation
    ''' <summary>
    ''' FO_MOVE to FO_DELETE go in wFunc. The other members are fFlags bits and may be combined with
    ''' Or.
    ''' </summary>
    Private Enum FO_Func As Short
        FO_MOVE = &H1S
        FO_COPY = &H2S
        FO_DELETE = &H3S
        FO_SILENT = &H4S
        FOF_ALLOWUNDO = &H40S
        FOF_NOCONFIRMATION = &H10S
        FOF_NOCONFIRMMKDIR = &H200S
        FOF_NOERRORUI = &H400S
    End Enum

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure SHFILEOPSTRUCT
        Dim hwnd As Integer 'Handle of the window to use as parent for dialog boxes
        Dim wFunc As Integer 'rename FO_CONST as needed
        Dim pFrom As String 'path to source item(s) with two 0s at end -- else error
        Dim pTo As String 'path to destination item(s) with two 0s at end -- else error
        Dim fFlags As Short 'rename FOF_CONST as needed
        Dim fAnyOperationsAborted As Boolean 'tells whether operation completed fully
        Dim hNameMappings As Integer 'handle to file name mapping object which represents name mapping
        'array of structures that is returned when FOF_WANTMAPPINGHANDLE flag is set
        Dim lpszProgressTitle As String 'address of title to use in progress window; if not copying/moving multiple source-destination
    End Structure

    ''' <summary>
    ''' The Unicode entry point is used, so paths are marshalled as UTF-16.
    ''' </summary>
    Private Declare Unicode Function ShellFileOperation Lib "shell32.dll" Alias "SHFileOperationW" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
    Private Shared ShFile As SHFILEOPSTRUCT
    ''' <summary>
    ''' Function to copy a file
    ''' </summary>
    ''' <param name="src"></param>
    ''' <param name="dest"></param>
    ''' <remarks></remarks>
    Shared Sub Copy(ByVal src As String, ByVal dest As String)
        Try

            ShFile.lpszProgressTitle = "Docsvault copying..."
            ShFile.wFunc = FO_Func.FO_COPY
            ' Marshalling adds one more null after this one, giving the double-null end the shell
            ' expects.
            ShFile.pFrom = src & vbNullChar
            ShFile.pTo = dest & vbNullChar


            ' Missing destination folders are created without asking. Other prompts, such as
            ' overwrite, still appear.
            ShFile.fFlags = FO_Func.FOF_NOCONFIRMMKDIR
            ShellFileOperation(ShFile)
        Catch ex As Exception
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Function to perform a Move action
    ''' </summary>
    ''' <param name="src"></param>
    ''' <param name="dest"></param>
    ''' <remarks></remarks>
    Shared Sub Move(ByVal src As String, ByVal dest As String)
        Try
            ShFile.lpszProgressTitle = "Docsvault moving..."
            ShFile.wFunc = FO_Func.FO_MOVE
            ShFile.pFrom = src & vbNullChar
            ShFile.pTo = dest & vbNullChar
            ShFile.fFlags = FO_Func.FOF_NOCONFIRMMKDIR
            ShellFileOperation(ShFile)
        Catch ex As Exception
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Function to Move a file to the RecycleBin
    ''' </summary>
    ''' <param name="src"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Shared Function MoveToRecycleBin(ByVal src As String) As Boolean
        Try

            ShFile.lpszProgressTitle = "Docsvault deleting..."
            ShFile.wFunc = FO_Func.FO_DELETE
            ShFile.pFrom = src & vbNullChar
            ' An empty list is passed because a delete has no destination.
            ShFile.pTo = vbNullChar.ToString
            ' FOF_ALLOWUNDO sends deleted items to the Recycle Bin instead of removing them.
            ShFile.fFlags = FO_Func.FOF_ALLOWUNDO
            ' True only when no managed exception was raised and the shell returns zero.
            MoveToRecycleBin = (ShellFileOperation(ShFile) = 0)
        Catch ex As Exception
            If Show_Error = True Then MsgBox(ex.ToString)
            MoveToRecycleBin = False
        End Try

    End Function
    Shared Function MoveToRecycleBinSuppress(ByVal src As String) As Boolean
        Try

            ShFile.wFunc = FO_Func.FO_DELETE
            ShFile.pFrom = src & vbNullChar
            ShFile.pTo = vbNullChar.ToString
            ' No progress window, error dialog or confirmation is shown, so a failed delete is not
            ' reported to the user.
            ShFile.fFlags = FO_Func.FOF_ALLOWUNDO Or FO_Func.FO_SILENT Or FO_Func.FOF_NOERRORUI Or FO_Func.FOF_NOCONFIRMATION
            MoveToRecycleBinSuppress = (ShellFileOperation(ShFile) = 0)
        Catch ex As Exception
            If Show_Error = True Then MsgBox(ex.ToString)
            MoveToRecycleBinSuppress = False
        End Try

    End Function

    ''' <summary>
    ''' Function to delete a file.
    ''' </summary>
    ''' <param name="src"></param>
    ''' <remarks></remarks>
    Shared Sub DeletePermanent(ByVal src As String)
        Try

            ShFile.lpszProgressTitle = "Docsvault deleting..."
            ShFile.wFunc = FO_Func.FO_DELETE
            ShFile.pFrom = src & vbNullChar
            ShFile.fFlags = 0
            ShellFileOperation(ShFile)
        Catch ex As Exception
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
