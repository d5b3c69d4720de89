Imports DVCommon
Imports System.Runtime.InteropServices

Public Class SHFileOperation

    ''' <summary>
    ''' Holds both the wFunc operation codes (FO_MOVE, FO_COPY, FO_DELETE) and the fFlags bits.
    ''' </summary>
    Private Enum FO_Func As Short
        FO_COPY = &H2
        FO_DELETE = &H3
        FO_MOVE = &H1
        FO_SILENT = &H4
        FOF_ALLOWUNDO = &H40
        FOF_NOCONFIRMATION = &H10
        FOF_NOCONFIRMMKDIR = &H200
        FOF_NOERRORUI = &H400
    End Enum

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure SHFILEOPSTRUCT
        Public hwnd As IntPtr 'handele of windows possibly the form that carry out file operation

        Public wFunc As IntPtr 'specifies the file operation to perform
        Public pFrom As String 'address of the name of source files or directories
        Public pTo As String 'address of the name of destination files or directories
        Public fFlags As Integer 'specifies which file operations are desired and various other 'aspects of the operation
        Public fAnyOperationsAborted As Boolean 'flag to indicate that some files were aborted or
        Public hNameMappings As IntPtr 'handle to a file mapping object for a file name mapping
        Public lpszProgressTitle As String 'title of a progress dialog box

    End Structure
    ''' <summary>
    ''' The Unicode entry point, and the strings are passed as Unicode. Only the recycle bin functions
    ''' check the result, so elsewhere a shell failure raises no exception.
    ''' </summary>
    Private Declare Unicode Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationW" (ByRef lpFileOp As SHFILEOPSTRUCT) As IntPtr
    ''' <summary>
    ''' One structure is shared by every method. Fields a method does not set keep the values of the
    ''' previous call; for example, DeletePermanent runs with whatever pTo the last
    ''' operation left.
    ''' </summary>
    Private Shared ShFile As SHFILEOPSTRUCT
    'Copy Function
    Public Shared Sub Copy(ByVal src As String, ByVal dest As String)
        Try

            With ShFile
                .lpszProgressTitle = My.Resources.App_Melranex_copying
                .wFunc = FO_Func.FO_COPY

                ' pFrom and pTo are lists ended by two null characters. The marshalled string
                ' carries one terminator and the appended vbNullChar supplies the second.
                .pFrom = src + vbNullChar
                .pTo = dest + vbNullChar
                'By Appending vbnullchar (Null Character) the source is terminated and avoid same drive copy.
                .fFlags = CInt(FO_Func.FOF_NOCONFIRMMKDIR)
            End With
            SHFileOperation(ShFile)


        Catch ex As Exception
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub
    'Move Function
    Public Shared Sub Move(ByVal src As String, ByVal dest As String)
        Try


            With ShFile
                .lpszProgressTitle = My.Resources.App_Melranex_moving
                .wFunc = FO_Func.FO_MOVE

                .pFrom = src + vbNullChar
                .pTo = dest + vbNullChar
                'By Appending vbnullchar (Null Character) the source is terminated and avoid same drive copy.
                .fFlags = CInt(FO_Func.FOF_NOCONFIRMMKDIR)
            End With

            SHFileOperation(ShFile)


        Catch ex As Exception
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub
    'Move to recycle bin
    Public Shared Function MoveToRecycleBin(ByVal src As String) As Boolean

        Try
            'Set the Progress Dialog Title
            'Set the Appropriate Flags

            With ShFile
                .lpszProgressTitle = My.Resources.App_Melranex_deleting
                .wFunc = FO_Func.FO_DELETE
                .pFrom = src + vbNullChar
                .pTo = vbNullChar
                'By Appending vbnullchar (Null Character) the source is terminated and avoid same drive copy.
                .fFlags = CInt(FO_Func.FOF_ALLOWUNDO)
            End With
            'Perform the Operation
            Return SHFileOperation(ShFile) = IntPtr.Zero

        Catch ex As Exception
            If show_error = True Then MsgBox(ex.ToString)
            Return False
        End Try

    End Function
    'Suppress dialogue Delete 
    Public Shared Function MoveToRecycleBinSuppress(ByVal src As String) As Boolean
        Try
            'Set the Appropriate Flags


            With ShFile
                .wFunc = FO_Func.FO_DELETE
                .pFrom = src + vbNullChar
                .pTo = vbNullChar
                ' 1108 is &H454, made of FOF_NOERRORUI (&H400), FOF_ALLOWUNDO (&H40),
                ' FOF_NOCONFIRMATION (&H10) and FO_SILENT (&H4). The delete goes to the recycle
                ' bin with no prompt, progress or error dialog.
                .fFlags = 1108
            End With
            'Perform the Operation
            Return SHFileOperation(ShFile) = IntPtr.Zero

        Catch ex As Exception
            If show_error = True Then MsgBox(ex.ToString)
            Return False
        End Try

    End Function
    'Delete permanently
    Public Shared Sub DeletePermanent(ByVal src As String)
        Try
            'Set the Progress Dialog Title
            'Set the Appropriate Flags


            With ShFile
                .lpszProgressTitle = My.Resources.App_Melranex_deleting
                .wFunc = FO_Func.FO_DELETE
                .pFrom = src + vbNullChar
                'By Appending vbnullchar (Null Character) the source is terminated and avoid same drive copy.
                .fFlags = 0
            End With
            'Perform the Operation
            SHFileOperation(ShFile)


        Catch ex As Exception
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub
    'Suppress dialogue Delete 
    Public Shared Sub DeletePermanentNomessage(ByVal src As String)
        Try
            'Set the Progress Dialog Title
            'Set the Appropriate Flags

            With ShFile
                .lpszProgressTitle = My.Resources.App_Melranex_deleting
                .wFunc = FO_Func.FO_DELETE
                .pFrom = src + vbNullChar
                ' 1044 is &H414, made of FOF_NOERRORUI, FOF_NOCONFIRMATION and FO_SILENT. Without
                ' FOF_ALLOWUNDO the files are deleted rather than recycled, and no dialog appears.
                .fFlags = 1044
            End With
            'Perform the Operation
            SHFileOperation(ShFile)


        Catch ex As Exception
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub
End Class
