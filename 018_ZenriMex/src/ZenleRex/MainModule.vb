' Declares interop structures for native session calls, laid out sequentially so field order
' matches native memory, plus a public session record holding ID, station name and connection
' state as text.
Option Strict Off
Option Explicit On


Imports ZenriMex
Imports System
Imports System.Configuration.Install
Imports System.Management
Namespace Global.ZenleRex
Partial Module MainModule

    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, CharSet:=Runtime.InteropServices.CharSet.Auto)> _
    Private Structure WTS_SESSION_INFO
        Public SessionID As Integer
        Public pWinStationName As String
        Public State As WTS_CONNECTSTATE_CLASS
    End Structure

    Private Structure _WTS_CLIENT_ADDRESS
        Public AddressFamily As Integer
        ''' <summary>
        ''' The address is marshalled inline as exactly 20 bytes, so the array must have length 20
        ''' when passed to native code.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=20)> Public Address() As Byte
    End Structure


    ''' <summary>
    ''' The connection state is stored as a string, so callers convert the native enum value to text
    ''' before filling this.
    ''' </summary>
    Structure strSessionsInfo
        Dim SessionID As Int32
        Dim StationName As String
        Dim ConnectionState As String
    End Structure

End Module
End Namespace
