' Finds a top-level window by its title and hands it a text string in a WM_COPYDATA message, with
' this class's own native window as the sender. setAndSendMessage stores the target title and the
' trimmed text in fields, and sendToDVSMB then reads both, copies the text to unmanaged memory,
' sends it and frees the memory. windowTitle is shared with DOCSVAULT_exists, so a title passed to
' setAndSendMessage also changes which window later existence checks look for. Me.Handle, passed
' as the sender, stays zero until CreateWindowParam has created the window.
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class clsDVIPC
    Inherits System.Windows.Forms.NativeWindow
    Implements IDisposable

    Private Declare Auto Function SendMessage Lib "user32" _
    (ByVal hWnd As IntPtr, _
    ByVal Msg As Integer, _
    ByVal wParam As IntPtr, _
    ByRef lParam As CopyData) As Boolean

    Private Declare Function PostMessage Lib "user32" Alias _
          "PostMessageA" _
          (ByVal hwnd As IntPtr, _
           ByVal wMsg As Integer, _
           ByVal wParam As IntPtr, _
           ByRef lParam As CopyData) _
       As Integer


    Private Declare Function FindWindow Lib "user32" _
    Alias "FindWindowA" _
    (ByVal lpClassName As String, _
     ByVal lpWindowName As String) As IntPtr

    Private Declare Function RegisterWindowMessage Lib "user32" _
            Alias "RegisterWindowMessageA" _
                (ByVal lpString As String) As IntPtr


    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" ( _
    ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, _
       ByVal wParam As Integer, ByVal lParam As IntPtr) _
       As IntPtr


    Public Structure OfficeObject
        Dim objApplicationObject As Object
    End Structure

    Private messageFlag As Boolean
    Private messageADDIN As String
    Private appObj As Object
    ''' <summary>
    ''' Title that FindWindow searches for. It starts as DOCSVAULT_IDENTITY_SMB and is replaced on
    ''' each setAndSendMessage call.
    ''' </summary>
    Private windowTitle As String = DOCSVAULT_IDENTITY_SMB

    Private excelMessageId As IntPtr
    Private outlookMessageId As IntPtr
    Private wordMessageId As IntPtr
    Private powerPointMessageId As IntPtr

    ''' <summary>
    ''' Matches the Win32 COPYDATASTRUCT layout: dwData is an application-defined value, cbData is
    ''' the byte count and lpData points to the bytes.
    ''' </summary>
    Private Structure CopyData
        Dim dwData As IntPtr
        Dim cbData As Integer
        Dim lpData As IntPtr
    End Structure

    Const DOCSVAULT_IDENTITY_SMB As String = "DOCSVAULT_IDENTITY_SMB"
    Const DOCSVAULT_IDENTITY_ADDIN As String = "DOCSVAULT_IDENTITY_ADDIN"
    Const MESSAGE_FOR_DV_WORD As String = "MESSAGE_TWO_WORD"
    Const MESSAGE_FOR_DV_EXCEL As String = "MESSAGE_TWO_EXCEL"
    Const MESSAGE_FOR_DV_POWERPOINT As String = "MESSAGE_TWO_POWERPOINT"
    Const MESSAGE_FOR_DV_OUTLOOK As String = "MESSAGE_TWO_OUTLOOK"

    Const WM_COPYDATA As Integer = &H4A


    ReadOnly Property GET_HANDLE_DV_SMB() As IntPtr
        Get
            ' A Nothing class name lets FindWindow match a window of any class whose title equals
            ' windowTitle, and it returns zero when no such window exists.
            GET_HANDLE_DV_SMB = FindWindow(Nothing, windowTitle)
        End Get
    End Property


    ReadOnly Property ADDIN_TO_SMB_MESSAGE_WORD() As IntPtr
        Get
            If IntPtr.Zero.Equals(ADDIN_TO_SMB_MESSAGE_WORD) Then
                wordMessageId = RegisterWindowMessage(MESSAGE_FOR_DV_WORD)
            End If
            ADDIN_TO_SMB_MESSAGE_WORD = wordMessageId
        End Get
    End Property

    ReadOnly Property ADDIN_TO_SMB_MESSAGE_EXCEL() As IntPtr
        Get
            If IntPtr.Zero.Equals(ADDIN_TO_SMB_MESSAGE_EXCEL) Then
                ADDIN_TO_SMB_MESSAGE_EXCEL = RegisterWindowMessage(MESSAGE_FOR_DV_EXCEL)
            End If
            ADDIN_TO_SMB_MESSAGE_EXCEL = ADDIN_TO_SMB_MESSAGE_EXCEL
        End Get
    End Property

    ReadOnly Property ADDIN_TO_SMB_MESSAGE_POWERPOINT() As IntPtr
        Get
            ' RegisterWindowMessage returns the same id for the same string in every process and
            ' zero on failure. A zero field therefore means the id has not been fetched yet, and
            ' it is fetched once and then reused.
            If IntPtr.Zero.Equals(powerPointMessageId) Then
                powerPointMessageId = RegisterWindowMessage(MESSAGE_FOR_DV_POWERPOINT)
            End If
            ADDIN_TO_SMB_MESSAGE_POWERPOINT = powerPointMessageId
        End Get
    End Property


    ReadOnly Property ADDIN_TO_SMB_MESSAGE_OUTLOOK() As IntPtr
        Get
            If IntPtr.Zero.Equals(outlookMessageId) Then
                outlookMessageId = RegisterWindowMessage(MESSAGE_FOR_DV_OUTLOOK)
            End If
            ADDIN_TO_SMB_MESSAGE_OUTLOOK = outlookMessageId
        End Get
    End Property


    ''' <summary>
    ''' If the client window is missing, the trimmed text stays in messageADDIN. title: the client
    ''' window's title, by default the one this add-in's client has.
    ''' </summary>
    Public Function setAndSendMessage(ByVal val As String, Optional ByVal title As String = DOCSVAULT_IDENTITY_SMB)
        windowTitle = title
        messageADDIN = Trim(val)
        sendToDVSMB()
    End Function

    Public Function DOCSVAULT_exists() As Boolean

        DOCSVAULT_exists = False
        Try
            Dim dvHandle As IntPtr = Nothing
            dvHandle = GET_HANDLE_DV_SMB
            If IntPtr.Zero.Equals(dvHandle) Then
                DOCSVAULT_exists = False
            Else
                DOCSVAULT_exists = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Errors go to WriteLog and, when show_error is set, to a message box. The result
            ' stays False either way because it was set before the Try.
            If show_error Then
                MsgBox(ex.ToString)
                DOCSVAULT_exists = False
            End If
        End Try
    End Function

    Public Function sendToDVSMB()

        ' Declared outside the Try so that Finally can see lpData. Every field of a new structure
        ' starts at zero, so dwData is sent as zero, and the free is skipped if an exception came
        ' before the allocation.
        Dim SendCD As CopyData
        Try
            Dim officeObj As OfficeObject = Nothing
            Dim findDVHandle As IntPtr = Nothing
            Dim sendDVHandle As IntPtr = Nothing
            findDVHandle = GET_HANDLE_DV_SMB

            SendCD.lpData = Marshal.StringToHGlobalAuto(messageADDIN)
            ' cbData counts bytes without the terminating null that StringToHGlobalAuto writes.
            ' For example, "abc" with a 2-byte default char size gives 6. WM_COPYDATA copies only
            ' cbData bytes, so the receiver finds the end of the text from the count.
            SendCD.cbData = messageADDIN.Length * Marshal.SystemDefaultCharSize
            If Not IntPtr.Zero.Equals(findDVHandle) Then
                ' SendMessage blocks until the target has handled WM_COPYDATA, so freeing the
                ' buffer in Finally right afterwards cannot pull the data from under it.
                SendMessage(findDVHandle, WM_COPYDATA, Me.Handle, SendCD)
                messageADDIN = ""
            Else
                MsgBox("The user is still not logged in Docsvault. Please make sure you are logged in and try again.")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            If Not IntPtr.Zero.Equals(SendCD.lpData) Then
                Marshal.FreeHGlobal(SendCD.lpData)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Release all resources used by the the NativeWindow.
    ''' </summary>

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Windows that were never created are skipped, so calling Dispose before CreateWindowParam
        ' or twice in a row does nothing.
        If Not Handle.Equals(IntPtr.Zero) Then
            Try
                DestroyHandle()
            Catch ex As InvalidCastException
                ' Mono's X11 driver destroys only a control's window; this one is let go instead.
                ReleaseHandle()
            End Try
        End If
    End Sub

    Sub New()
        messageFlag = False
        messageADDIN = ""
    End Sub

    Public Sub CreateWindowParam()
        ' Destroys any earlier window so repeated calls leave only the new window.
        DestroyHandle()
        Dim cp As New CreateParams
        ' With only a caption set, this is a top-level window titled DOCSVAULT_IDENTITY_ADDIN that
        ' other processes can locate with FindWindow. Its handle is the sender passed in
        ' sendToDVSMB.
        cp.Caption = DOCSVAULT_IDENTITY_ADDIN
        Me.CreateHandle(cp)
    End Sub

End Class
