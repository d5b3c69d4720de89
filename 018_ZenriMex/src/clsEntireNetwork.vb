' Walks the Windows network through the mpr.dll WNet enumeration calls and either fills the main
' form's DevExpress explorer tree or hands back the collected names. EnumerateServers reads one
' NETRESOURCE per call into an unmanaged buffer, appends each remote name to the shared aList
' field, and recurses into containers. EntireNetwork picks scope, type and usage from the expanded
' node's text, calls EnumerateServers, and then returns aList itself when the grid flag was set at
' construction, or appends child nodes otherwise. Each EntireNetwork call clears aList first, so a
' list returned earlier is emptied by the next call.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports DevExpress.XtraTreeList.Nodes
Imports DVCommon
Public Class clsEntireNetwork

	''' <summary>
	''' Collects remote names from every EnumerateServers call, recursive ones included, in the
	''' order they are enumerated.
	''' </summary>
	Private aList As ArrayList
	''' <summary>
	''' When True, EntireNetwork returns the names instead of touching the tree.
	''' </summary>
	Private blnGrid As Boolean

	Public Declare Function WNetOpenEnum Lib "mpr.dll" (ByVal dwScope As ResourceScope, ByVal dwType As ResourceType, ByVal dwUsage As ResourceUsage, ByVal lpNetResource As NETRESOURCE, <Out()> ByRef lphEnum As IntPtr) As Integer
	Public Declare Function WNetEnumResource Lib "mpr.dll" (ByVal hEnum As IntPtr, ByRef lpcCount As UInteger, ByVal lpBuffer As IntPtr, ByRef lpBufferSize As UInteger) As Integer
	Public Declare Function WNetCloseEnum Lib "mpr.dll" (ByVal hEnum As IntPtr) As Integer
	Public Const NO_ERROR As Integer = 0
	Public Const ERROR_NO_MORE_ITEMS As Integer = 259


	''' <summary>
	''' blnOption is an Object and is converted to Boolean at run time because Option Strict is Off.
	''' </summary>
	Public Sub New(Optional ByVal blnOption As Object = False)
		aList = New ArrayList
		blnGrid = blnOption
	End Sub

	Public Sub EnumerateServers(ByVal rScope As ResourceScope, ByVal rType As ResourceType, ByVal rDisplayType As ResourceDisplayType, ByVal rUsage As ResourceUsage, ByVal pNR As NETRESOURCE)

		'Declare variables.
		Dim result As Integer
		Dim hEnum As IntPtr = System.IntPtr.Zero


		'Enumerator count variable.
		Dim lpcCount As UInt32


		' 16 KB holds one NETRESOURCE together with the strings it points to.
		Dim cbBuffer As UInt32

		Dim lpBuffer As IntPtr

		'Create the buffer.
		cbBuffer = System.Convert.ToUInt32(1024 * 16)
		'16KB buffer
		lpBuffer = Marshal.AllocHGlobal(System.Convert.ToInt32(cbBuffer))

		' Requesting a single entry per call means PtrToStructure only ever has to read the first
		' record in the buffer.
		lpcCount = System.Convert.ToUInt32(1)


		' pNR is the parent resource for this enumeration; being a class passed ByVal, it is
		' marshaled as a pointer to its fields.
		result = WNetOpenEnum(rScope, rType, rUsage, pNR, hEnum)
		'Successfully accessed the server calling function.
		If result = NO_ERROR Then
			Do 'Enumerate...
				' lpcCount and cbBuffer are ByRef, so the call can change them before the next
				' pass.
				result = WNetEnumResource(hEnum, lpcCount, lpBuffer, cbBuffer)

				'This code is added for checking the successfully completed i.e all NO_ERROR .
				If result <> NO_ERROR Then
					Exit Do

				End If
				' Overwrites the caller's pNR in place, so the recursive call below uses the
				' just-read entry as its parent.
				Marshal.PtrToStructure(lpBuffer, pNR)

				Dim STRlist_Name As String

				STRlist_Name = pNR.lpRemoteName
				aList.Add(STRlist_Name)

				'Call myself again and get servers.
				If ((pNR.dwUsage And ResourceUsage.RESOURCEUSAGE_CONTAINER) = ResourceUsage.RESOURCEUSAGE_CONTAINER) Then
					EnumerateServers(rScope, rType, rDisplayType, rUsage, pNR)
				End If

			Loop While result <> ERROR_NO_MORE_ITEMS
			' The handle is closed only when the open succeeded, while the buffer is freed on both
			' paths.
			WNetCloseEnum(hEnum)
		End If

		Marshal.FreeHGlobal(lpBuffer)

	End Sub
    ''' <summary>
    ''' Returns Object; the tree-filling paths assign nothing, so they return Nothing.
    ''' </summary>
    Public Function EntireNetwork(ByVal node As TreeListNode)
        Dim pNR As New NETRESOURCE
        Dim NewTreeNode As TreeListNode
        aList.Clear()
        Try
            ' Column 0 holds the display name and column 1 the path that deeper expansions use.
            Select Case node.GetDisplayText(0)
                Case My.Resources.Windows_EntireNetwork
                    Call EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_ANY, ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE, ResourceUsage.RESOURCEUSAGE_CONNECTABLE, pNR)
                    If blnGrid = True Then
                        Dim n3 As Int16
                        ' Walking backwards keeps RemoveAt from shifting items that have not been
                        ' checked yet.
                        For n3 = aList.Count - 1 To 0 Step -1
                            If (Not (aList.Item(n3) = My.Resources.Windows_MWN)) Then
                                aList.RemoveAt(n3)
                            End If
                        Next n3
                        EntireNetwork = aList
                        Exit Function
                    End If

                    MainModule.objMain.trvExplorer.BeginUpdate()
                    For Each item As String In aList
                        If item = My.Resources.Windows_MWN Then
                            'proceed with child
                            NewTreeNode = MainModule.objMain.trvExplorer.AppendNode(New Object() {item}, node.Id, -1, 9, 9)
                            NewTreeNode.HasChildren = True
                            ' For example, parent path "X" and item "Y" give "X\Y".
                            NewTreeNode(1) = node(1) & "\" & item
                            NewTreeNode.Tag = "MWN"
                        End If
                    Next
                    aList.Clear()
                    MainModule.objMain.trvExplorer.EndUpdate()

                Case My.Resources.Windows_MWN
                    ' Restricting lpProvider limits the enumeration to the network provider shown
                    ' on this node.
                    pNR.lpProvider = node.GetDisplayText(0)
                    Call EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC, ResourceUsage.RESOURCEUSAGE_CONTAINER, pNR)
                    If blnGrid = True Then
                        EntireNetwork = aList
                        Exit Function
                    End If

                    MainModule.objMain.trvExplorer.BeginUpdate()
                    For Each item As String In aList
                        ' Names without a leading "\\" are containers; "\\" names are servers,
                        ' attached to the most recently appended container, which depth-first
                        ' order lists first. For example, "WORKGROUP" then "\\PC1" puts PC1 under
                        ' WORKGROUP.
                        If item.Substring(0, 2) <> "\\" Then
                            NewTreeNode = MainModule.objMain.trvExplorer.AppendNode(New Object() {item}, node.Id, -1, 11, 11)
                            NewTreeNode.Tag = "MWN"
                            NewTreeNode.HasChildren = True
                            NewTreeNode(1) = item
                        Else
                            ' Shows the server without its leading "\\" but keeps the full UNC
                            ' name in column 1.
                            Dim NewTreeNode1 As TreeListNode = MainModule.objMain.trvExplorer.AppendNode(New Object() {item.Substring(2)}, NewTreeNode.Id, -1, 5, 5)
                            NewTreeNode1.Tag = "MN"
                            NewTreeNode1.HasChildren = True
                            NewTreeNode1(1) = item
                        End If
                    Next
                    aList.Clear()

                    MainModule.objMain.trvExplorer.EndUpdate()
                Case Else
                    MainModule.objMain.trvExplorer.BeginUpdate()
                    Try
                    Dim item As String
                    Dim itemName As String
                    ' InStr returns a position, and a nonzero position counts as True. A display
                    ' name containing "\\" is enumerated over the network; any other is treated as
                    ' a directory path.
                    If InStr(node.GetDisplayText(0), "\\", CompareMethod.Text) Then
                        pNR.lpRemoteName = CStr(node(1))
                        Call EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_SERVER, ResourceUsage.RESOURCEUSAGE_ALL, pNR)
                        For Each item In aList
                            ' Keeps the text after the last backslash, so "\\PC1\Docs" is shown as
                            ' "Docs".
                            itemName = item.Substring(item.LastIndexOf("\") + 1)
                            NewTreeNode = MainModule.objMain.trvExplorer.AppendNode(New Object() {itemName}, node.Id, -1, 0, 0)
                            NewTreeNode.Tag = "MWN"
                            NewTreeNode.HasChildren = True
                            NewTreeNode(1) = item
                        Next
                    Else
                        Dim itempath As String
                        For Each itempath In System.IO.Directory.GetDirectories(CStr(node(1)))
                            itemName = itempath.Substring(itempath.LastIndexOf("\") + 1)
                            NewTreeNode = MainModule.objMain.trvExplorer.AppendNode(New Object() {itemName}, node.Id, -1, 11, 11)
                            NewTreeNode.Tag = "MWN"
                            NewTreeNode.HasChildren = True
                            NewTreeNode(1) = itempath
                        Next itempath
                    End If
                    Finally
                        ' Ensures EndUpdate runs even when enumeration or GetDirectories throws,
                        ' before the outer Catch handles the exception.
                        MainModule.objMain.trvExplorer.EndUpdate()
                    End Try

            End Select
        Catch ex As Exception
            ' Errors appear in a message box only when show_error is set; otherwise they are
            ' swallowed, and Nothing is returned.
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Takes a name rather than a node. It returns aList only in grid mode for the first two cases
    ''' and returns Nothing on every other path.
    ''' </summary>
    Public Function EntireNetwork(ByVal STRnodes As String)
        Dim pNR As New NETRESOURCE
        Dim objWorkFolder As String
        Dim arrDirectories As String()
        aList.Clear()

        Try

            Select Case STRnodes
                Case My.Resources.Windows_EntireNetwork
                    Call EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_ANY, ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE, ResourceUsage.RESOURCEUSAGE_CONNECTABLE, pNR)
                    If blnGrid = True Then
                        ' Unlike the node overload, this returns every enumerated name without
                        ' filtering.
                        EntireNetwork = aList
                        Exit Function
                    End If

                    For Each item As String In aList
                        If item = My.Resources.Windows_MWN Then
                            'proceed with child
                        End If
                    Next item
                    aList.Clear()
                Case My.Resources.Windows_MWN
                    pNR.lpProvider = STRnodes
                    Call EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC, ResourceUsage.RESOURCEUSAGE_CONTAINER, pNR)
                    Dim item As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection
                    If blnGrid = True Then
                        EntireNetwork = aList
                        Exit Function
                    End If

                    aList.Clear()
                Case Else

                    If InStr(STRnodes, "\\", CompareMethod.Text) Then
                        Call EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_SERVER, ResourceUsage.RESOURCEUSAGE_ALL, pNR)
                        For Each item As String In aList
                        Next item
                    Else
                        arrDirectories = System.IO.Directory.GetDirectories(STRnodes)
                        For Each name As String In arrDirectories

                            objWorkFolder = name.Substring(name.LastIndexOf("\") + 1)
                        Next
                    End If
            End Select
        Catch ex As Exception
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
	''' <summary>
	''' Sequential layout mirrors the Win32 NETRESOURCE field order; with the default ANSI
	''' marshaling on both the structure and the Declare calls, the strings agree in width.
	''' </summary>
	<StructLayout(LayoutKind.Sequential)> _
	 Public Class NETRESOURCE
		Public dwScope As ResourceScope = 0
		Public dwType As ResourceType = ResourceType.RESOURCETYPE_ANY
		Public dwDisplayType As ResourceDisplayType = ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC
		Public dwUsage As ResourceUsage = ResourceUsage.RESOURCEUSAGE_ALL
		Public lpLocalName As String = Nothing
		Public lpRemoteName As String = Nothing
		Public lpComment As String = Nothing
		Public lpProvider As String = Nothing
	End Class
	''' <summary>
	''' Numbering starts at 1, so RESOURCE_GLOBALNET is 2 and RESOURCE_REMEMBERED is 3.
	''' </summary>
	Public Enum ResourceScope
		RESOURCE_CONNECTED = 1
		RESOURCE_GLOBALNET
		RESOURCE_REMEMBERED
	End Enum

	Public Enum ResourceType
		RESOURCETYPE_ANY
		RESOURCETYPE_DISK
		RESOURCETYPE_PRINT
	End Enum

	Public Enum ResourceDisplayType
		RESOURCEDISPLAYTYPE_GENERIC
		RESOURCEDISPLAYTYPE_DOMAIN
		RESOURCEDISPLAYTYPE_SERVER
		RESOURCEDISPLAYTYPE_SHARE
	End Enum

	Public Enum ResourceUsage
		RESOURCEUSAGE_ALL = &H0
		RESOURCEUSAGE_CONNECTABLE = &H1
		RESOURCEUSAGE_CONTAINER = &H2
	End Enum

End Class
