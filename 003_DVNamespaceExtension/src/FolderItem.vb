' Presents a folder from a database-backed document store as a shell namespace folder, and builds
' child folder and file items from rows returned by FillFileFolders. Each item carries two
' parallel backslash paths, one of display names and one of IDs, which map it to a local mirror
' under CabinetItem.basePath and to the database. In common Open/Save dialogs, the OK handler
' sends a "?"-separated message through DVImport.clsIPC, sometimes from a worker thread. The
' shared Dowait flag blocks a second OK click until that work ends. Items move through the shell
' as records that Serialize writes and DeserializeChild reads back in the same field order.
Imports LogicNP.EZNamespaceExtensions
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports DVCommon

<CLSCompliant(False)> _
Public Class FolderItem
    Inherits NSEFolder

    ''' <summary>
    ''' Display name of this item; OnChangeName changes only this field.
    ''' </summary>
    Friend FileFolderName As String

    ''' <summary>
    ''' Database ID; GetAttributes, GetChildren and FindChildID treat an "FD" prefix as a folder and
    ''' an "FL" prefix as a file.
    ''' </summary>
    Friend FileFolderID As String

    ''' <summary>
    ''' Backslash path of display names from the root folder, appended to CabinetItem.basePath to
    ''' find the local mirror directory.
    ''' </summary>
    Friend FileFolderPath As String

    'Added on 21/05/2007
    Friend IDPath As String


    ''' <summary>
    ''' Left at Date's default (MinValue) when the database row has NULL, because IIf yields Nothing
    ''' for a Date.
    ''' </summary>
    Friend DateCreated As Date

    Friend DateModified As Date

    ''' <summary>
    ''' Kept as text; a NULL size from the database becomes "0".
    ''' </summary>
    Friend Filesize As String

    ''' <summary>
    ''' Icon number that GetIconFileAndIndex puts into the icon file name.
    ''' </summary>
    Friend FolderIcon As Int32

    ''' <summary>
    ''' Notes, section and description are copied from the row; child items created by
    ''' GetChildFromDisplayName inherit this folder's values.
    ''' </summary>
    Friend Notes As String
    Friend FDesc As String
    Friend section As String

    ''' <summary>
    ''' Non-empty when the item is checked out; the open branch of the OK handler then asks
    ''' IsCheckoutByMe who holds it.
    ''' </summary>
    Friend IsChecout As String


    ''' <summary>
    ''' Platform-invoke declaration of the user32 LoadImage function; SetLastError lets a caller
    ''' read the Win32 error through Marshal.GetLastWin32Error after a failed call.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
        Public Shared Function LoadImage(ByVal hinst As IntPtr, ByVal lpszName As String, ByVal uType As Int32, ByVal cxDesired As Int32, ByVal cyDesired As Int32, ByVal fuLoad As Int32) As IntPtr
    End Function

    ''' <summary>
    ''' Builds a top-level item: both paths start from the item's own name and ID, and the text
    ''' fields start empty rather than Nothing.
    ''' </summary>
    Friend Sub New(ByVal name As String, ByVal id As String, ByVal Filesize As String, ByVal crDt As Date, ByVal mdDt As Date, ByVal FIcon As Int32)
        Try
            FileFolderName = name
            FileFolderID = id
            FileFolderPath = name

            DateCreated = crDt
            DateModified = mdDt
            Me.Filesize = Filesize

            FolderIcon = FIcon
            Notes = ""
            section = ""
            FDesc = ""
            IDPath = id
            IsChecout = ""
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds a child item whose paths extend the parent's, e.g. parent path "Docs" and IDPath
    ''' "FD1" with name "a" and id "FD2" give "Docs\a" and "FD1\FD2".
    ''' </summary>
    Friend Sub New(ByVal Parent As FolderItem, ByVal name As String, ByVal id As String, ByVal Filesize As String, ByVal crDt As Date, ByVal mdDt As Date, ByVal FIcon As Int32, ByVal Notes As String, ByVal section As String, ByVal desc As String, ByVal IsChecout As String)
        Try
            FileFolderPath = Parent.FileFolderPath + "\" + name
            IDPath = Parent.IDPath + "\" + id
            FileFolderName = name
            FileFolderID = id


            DateCreated = crDt
            DateModified = mdDt
            Me.Filesize = Filesize
            FolderIcon = FIcon
            Me.Notes = Notes
            Me.section = section
            Me.FDesc = desc
            Me.IsChecout = IsChecout
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Starts from a fixed set of attribute bits and adds &amp;H80000000 only when the caller's
    ''' mask asks for it and the ID starts with "FD". A file ID never gets that bit, even when the
    ''' caller asks for it. The low flags on the next line are added in every case.
    ''' </summary>
    Public Overrides Function GetAttributes(ByVal attributes As NSEItemAttributes) As NSEItemAttributes
        Dim atr As NSEItemAttributes
        atr = CType(&H70000000, NSEItemAttributes)
        If (attributes And CType(&H80000000, NSEItemAttributes)) <> 0 Then
            If FileFolderID.StartsWith("FD") Then
                atr = atr Or CType(&H80000000, NSEItemAttributes)
            End If
        End If
        atr = atr Or CType(16, NSEItemAttributes) Or CType(32, NSEItemAttributes) Or CType(4, NSEItemAttributes) Or CType(1, NSEItemAttributes) Or CType(2, NSEItemAttributes) Or CType(256, NSEItemAttributes)
        Return atr
    End Function

    ''' <summary>
    ''' Record layout: version byte 1, type byte, name, ID, size, both dates as text, icon Int32,
    ''' notes, section, description, checkout text. DeserializeChild must read the fields in exactly
    ''' this order.
    ''' </summary>
    Public Overrides Sub Serialize(ByVal writer As System.IO.BinaryWriter)
        writer.Write(CByte((1)))
        writer.Write(CByte(ItemType.Folder))
        writer.Write(FileFolderName)
        writer.Write(FileFolderID)
        writer.Write(Filesize)
        writer.Write(CStr(DateCreated))
        writer.Write(CStr(DateModified))
        writer.Write(FolderIcon)
        writer.Write(Notes)
        writer.Write(section)
        writer.Write(FDesc)
        writer.Write(IsChecout)
    End Sub

    ''' <summary>
    ''' Returns Nothing for any version other than 1 or an unknown type byte. The dates are parsed
    ''' back from text, so they must have been written under the same culture settings.
    ''' </summary>
    Public Overrides Function DeserializeChild(ByVal reader As System.IO.BinaryReader) As LogicNP.EZNamespaceExtensions.NSEItem
        Dim vs As Byte = reader.ReadByte()
        If (vs <> 1) Then
            Return Nothing
        End If
        Dim t As ItemType = CType(reader.ReadByte(), ItemType)
        Dim name As String = reader.ReadString()
        Dim id As String = reader.ReadString()
        Dim Filesize As String = reader.ReadString()

        Dim createdDate As Date = CType(reader.ReadString(), Date)
        Dim modifiedDate As Date = CType(reader.ReadString(), Date)

        ' The icon Int32 is read only for folder records, so a file record must leave it out or
        ' every later field shifts.
        Dim icId As Int32
        If (t = ItemType.Folder) Then
            icId = reader.ReadInt32()
        End If
        Dim Notes As String = reader.ReadString()
        Dim section As String = reader.ReadString()
        Dim desc As String = reader.ReadString()
        Dim IsChecout As String = reader.ReadString()
        If (t = ItemType.Folder) Then
            Return New FolderItem(Me, name, id, Filesize, createdDate, modifiedDate, icId, Notes, section, desc, IsChecout)
        ElseIf (t = ItemType.File) Then
            Return New FileItem(Me, name, id, Filesize, createdDate, modifiedDate, Notes, section, desc, IsChecout)
        End If

        Return Nothing

    End Function


    Public Overrides Function ToString() As String
        Return Me.FileFolderName
    End Function


    ''' <summary>
    ''' Unless the shell asks for an editable name, a file-system request gets the local mirror
    ''' path, e.g. basePath &amp; "Docs\a". The directory is created first, so the shell receives a
    ''' path that exists on disk.
    ''' </summary>
    Public Overrides Function GetDisplayNameEx(ByVal flags As LogicNP.EZNamespaceExtensions.DisplayNameFlags) As String


        Try

            If Not (flags And DisplayNameFlags.ForEditing) = DisplayNameFlags.ForEditing Then
                If (flags And DisplayNameFlags.ForceFileSystem) = DisplayNameFlags.ForceFileSystem Then
                    Dim strDescription As String = CabinetItem.basePath & Me.FileFolderPath
                    If (Not Directory.Exists(strDescription)) Then
                        Directory.CreateDirectory(strDescription)
                    End If
                    Return strDescription
                End If

            End If


            ' Editing requests, and requests without ForceFileSystem, fall through to the plain
            ' name.
            Return Me.GetDisplayName()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function

    Public Overrides Function GetDisplayName() As String

        Return Me.FileFolderName
    End Function

    ''' <summary>
    ''' The icon file name is built from FolderIcon: a FolderIcon of 3 gives
    ''' "DVNamespaceExtension.3.ico".
    ''' </summary>
    Public Overrides Sub GetIconFileAndIndex(ByVal e As LogicNP.EZNamespaceExtensions.GetIconFileAndIndexEventArgs)
        e.IconExtractMode = CType(5, LogicNP.EZNamespaceExtensions.IconExtractMode)
        e.IconFile = "DVNamespaceExtension." & FolderIcon & ".ico"
    End Sub

    ''' <summary>
    ''' Asks a scalar database function whether the ID still exists; only the result "T" counts as
    ''' valid. Single quotes are doubled so the ID stays inside the SQL string literal.
    ''' </summary>
    Public Overrides Function IsValid() As Boolean
        Dim flg As Object
        flg = objDB.cmdExecuteScalar("SELECT DBO.ISFILEFOLDEREXIST('" & Replace(FileFolderID, "'", "''") & "')", False)
        If flg = "T" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Sub OnCommonDialogOKButtonClicked(ByVal e As LogicNP.EZNamespaceExtensions.CommonDialogOKButtonClickedEventArgs)
        Try

            ' Dowait blocks a second OK click while one is being handled. It is cleared by the
            ' worker threads, by GetChildren, or here on any exit before a thread starts.
            If Dowait Then Exit Sub

            Dowait = True
            ' The current view is also cast to FolderView, so the code expects the view built by
            ' GetCustomView.
            Dim currentView As NSEShellView = GetCurrentCustomView()
            Dim myview As FolderView = currentView

            ' HostType 0 is the branch that opens the first selected item; HostType 1 is the
            ' branch that sends a save message.
            If Me.HostType = CType(0, CommonDialogType) Then

                Dim itemsOpen As LogicNP.EZNamespaceExtensions.NSEItem() = currentView.GetItems(LogicNP.EZNamespaceExtensions.ShellViewItems.SelectedItems)
                If itemsOpen.Length = 0 Then
                    Dowait = False
                    Exit Sub
                End If
                ' Only the first selected item is used, and it must be a FileItem for this cast to
                ' succeed.
                Dim FL As FileItem = itemsOpen(0)
                Dim doNotRemember As Short = 0
                Dim iscolsewithoutcheckin As Boolean = False

                Dim CKDOPEN As Boolean
                ' The ONDBLCLICKCHECKOUTFILE flag is read from the memory-mapped object shared
                ' between processes and decides whether the user is asked how to open the file.
                If CBool(CType(SharedMMF.ReadObjectFromMMF(SharedMMF.MapMode.Read), MMFVariables).ONDBLCLICKCHECKOUTFILE) Then CKDOPEN = True Else CKDOPEN = False


                Dim opnoption As Integer
                If CKDOPEN Then

                    Dim myfrm As New ZenriMex.frmCheckinViewOpt(FL.FileFolderName)
                    ' When someone else has the item checked out, check-out is disabled, and the
                    ' flag set below later stops the watch thread from starting.
                    If FL.IsChecout <> "" Then
                        If Not IsCheckoutByMe(FL.FileFolderID) Then
                            myfrm.btnCheckOut.Enabled = False
                            iscolsewithoutcheckin = True
                        End If
                    End If

                    If myfrm.ShowDialog() = DialogResult.OK Then
                        opnoption = myfrm.rdoOption.SelectedIndex
                        If myfrm.chkDonotRem.Checked Then
                            doNotRemember = 1
                        End If
                    Else
                        ' A cancelled dialog becomes -1, which ends the handler just below after
                        ' Dowait is cleared.
                        opnoption = -1
                    End If
                    myfrm.Dispose()
                Else
                    ' Reads the shared flag a second time and maps it to option 1 or 0.
                    If CBool(CType(SharedMMF.ReadObjectFromMMF(SharedMMF.MapMode.Read), MMFVariables).ONDBLCLICKCHECKOUTFILE) Then
                        opnoption = 1
                    Else
                        opnoption = 0
                    End If

                End If
                If opnoption = -1 Then
                    Dowait = False
                    Exit Sub
                End If

                If CheckMelranexRunning() Then
                    Dim args(0) As String
                    DVImport.MainModule.Main(args)

                    Dim msg As String
                    Dim message As New DVImport.clsIPC
                    ' Fields are separated by "?". With FileFolderPath "Docs", IDPath "FD1" and a
                    ' file "a.txt" whose ID is "FL9", the name field is "Docs\a.txt" and the ID
                    ' field is "FD1\FL9.txt", followed by the option and the don't-remember value.
                    msg = "SHELLDVOPENSAVE?OPEN?" & FileFolderPath & "\" & FL.FileFolderName & "?" & IDPath & "\" & FL.FileFolderID & Path.GetExtension(FL.FileFolderName) & "?" _
                    & opnoption & "?" & doNotRemember & "?DOCSVAULT_TO_SHELL"
                    message.MessageParse(msg)

                End If
                ' Only option 1 starts SendOpenMessage, and that thread clears Dowait when it
                ' finishes. Every other path clears Dowait here, so no later click stays blocked.
                If opnoption = 1 Then
                    If Not iscolsewithoutcheckin Then
                        Dim myThread As New System.Threading.Thread(AddressOf SendOpenMessage)
                        myThread.Start(FL)
                    Else
                        Dowait = False
                    End If
                Else
                    Dowait = False
                End If


                ' Runs after every open, whatever option was chosen, to clear empty files from
                ' this folder's local mirror.
                Call ClearZeroKBFiles(CabinetItem.basePath + "\" + FileFolderPath)

            ElseIf Me.HostType = CType(1, CommonDialogType) Then

                Dim isroot As String
                ' isroot ends up as this folder's own ID, which is the last segment of IDPath:
                ' "FD1\FD7" gives "FD7".
                If InStr(IDPath, "\") <> 0 Then

                    isroot = IDPath.ToString.Substring(IDPath.ToString.LastIndexOf("\") + 1)
                Else
                    isroot = IDPath
                End If
                If Not FileFolderRight(isroot, RIGHT.NEWFILE, Nothing) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.Message3, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Dowait = False
                    Exit Sub
                End If

                ' GetChildFromDisplayName normally sets DialogFileName already; the dialog's text
                ' box is used only when it is still empty.
                If DialogFileName = "" Then DialogFileName = e.TextBoxFileName

                Dim FNAME As String = CabinetItem.basePath & FileFolderPath & "\" + DialogFileName
                ' The property form receives a path in the user's temp folder built from the
                ' chosen file name.
                Dim FNAME1 As String = System.IO.Path.GetTempPath & "Docsvault\TempWCD\" + DialogFileName
                Dim frmReq As New frmReqProperty(Me, FNAME1)
                If (frmReq.ShowDialog = DialogResult.OK) Then

                End If

                frmReq.Dispose()

                ' The save message is sent from a single-threaded-apartment thread; that thread,
                ' not this handler, clears Dowait.
                Dim SaveThread As New System.Threading.Thread(AddressOf SendSaveMessage)
                SaveThread.SetApartmentState(System.Threading.ApartmentState.STA)
                SaveThread.Start()

            Else
                Dowait = False
            End If
        Catch ex As Exception
            ' Dowait is cleared before anything else so a failure never leaves later OK clicks
            ' blocked. A "cancelopen" error is raised again as a plain Exception, so it reaches
            ' the caller instead of being logged.
            Dowait = False
            If ex.Message = "cancelopen" Then
                Throw New Exception
            End If
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Runs on a worker thread started with the chosen FileItem and sends a watch message whose two
    ''' path fields are built like the open message. The outer Finally clears Dowait even when
    ''' sending fails.
    ''' </summary>
    Private Sub SendOpenMessage(ByVal FLItem As FileItem)
        Try
            Try

                If CheckMelranexRunning() Then
                    Dim args(0) As String
                    DVImport.MainModule.Main(args)
                    Dim msg As String
                    Dim message As New DVImport.clsIPC
                    msg = "SHELLDVWATCH?" & FileFolderPath & "\" & FLItem.FileFolderName & "?" & IDPath & "\" & FLItem.FileFolderID & Path.GetExtension(FLItem.FileFolderName)

                    message.MessageParse(msg)
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        Finally
            Dowait = False
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the STA thread and sends the save message built from DialogFileName and this
    ''' folder's paths, then clears empty files in the local mirror. Dowait is cleared in Finally.
    ''' </summary>
    Private Sub SendSaveMessage()
        Try

            Try
                If CheckMelranexRunning() Then
                    Dim args(0) As String
                    DVImport.MainModule.Main(args)
                    Dim msg As String
                    Dim message As New DVImport.clsIPC

                    msg = "SHELLDVOPENSAVE?SAVE?" & FileFolderPath & "\" & DialogFileName & "?" & IDPath
                    message.MessageParse(msg)

                End If

                Call ClearZeroKBFiles(CabinetItem.basePath + "\" + FileFolderPath)
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        Finally
            Dowait = False
        End Try

    End Sub

    ''' <summary>
    ''' Calls Delete on each child passed by the shell and always reports success.
    ''' </summary>
    Public Overrides Function OnDelete(ByVal e As LogicNP.EZNamespaceExtensions.ExecuteMenuitemsEventArgs) As Boolean
        For Each child As NSEItem In e.Children
            child.Delete()
        Next
        Return True
    End Function

    ''' <summary>
    ''' Only the in-memory name changes; nothing is written to the database here.
    ''' </summary>
    Public Overrides Function OnChangeName(ByVal e As LogicNP.EZNamespaceExtensions.ChangeNameEventArgs) As Boolean
        Me.FileFolderName = e.NewName
        Return True
    End Function

    ''' <summary>
    ''' With no children selected, the shell gets the background item; otherwise it gets the context
    ''' item. The verbs are the second argument.
    ''' </summary>
    Public Overrides Sub GetMenuItems(ByVal e As LogicNP.EZNamespaceExtensions.GetMenuitemsEventArgs)
        If (e.Children.Length = 0) Then
            e.Menu.AddItem("Background menu Item", "backgroundmenuitem", String.Empty)
        Else
            e.Menu.AddItem("Context menu  Item", "contextmenuitem", String.Empty)
        End If
    End Sub


    Public Overrides Sub GetMenuItemsDefault(ByVal e As LogicNP.EZNamespaceExtensions.GetMenuitemsEventArgs)
        MyBase.GetMenuItemsDefault(e)
    End Sub

    Public Overrides Sub OnExecuteMenuItem(ByVal e As LogicNP.EZNamespaceExtensions.ExecuteMenuitemsEventArgs)
        MessageBox.Show("Menu Item clicked. Verb = " & e.MenuItem.Verb)
    End Sub

    ''' <summary>
    ''' Tooltip text is the name, then a line feed, then the description.
    ''' </summary>
    Public Overrides Function GetInfoTip() As String
        Return Me.FileFolderName & vbLf & "Desc: " & Me.FDesc
    End Function


    ''' <summary>
    ''' Throws before doing any work when CheckMelranexRunning or ConnectDatabase fails.
    ''' FillFileFolders must return the item rows in table 0 and the security rows in table 1.
    ''' </summary>
    Public Overrides Function GetChildren(ByVal e As LogicNP.EZNamespaceExtensions.GetChildrenEventArgs) As System.Collections.IEnumerable

        If Not CheckMelranexRunning() Then Throw New Exception

        If Not ConnectDatabase() Then Throw New Exception
        Dim list_SEIDs As New ArrayList

        Dim ds As New DataSet
        Dim dtSeMaster As DataTable
        Dim innerItems As New ArrayList
        ds = FillFileFolders(FileFolderID)
        dtSeMaster = New DataTable
        ds.Tables(1).TableName = "SECURITY"
        dtSeMaster = ds.Tables("SECURITY")

        ' dsSecurityRight is shared across calls. Rows matching a fetched SECURITYID and USERID
        ' are deleted, the deletion is accepted, and the fresh rows are merged, so the cached set
        ' ends up holding the latest rows for those pairs.
        If dsSecurityRight Is Nothing Then
            dsSecurityRight = New DataSet
            dsSecurityRight.Merge(dtSeMaster)
        End If

        For i As Integer = 0 To dtSeMaster.Rows.Count - 1
            Dim securityRow() As DataRow = dsSecurityRight.Tables(0).Select("SECURITYID='" & dtSeMaster.Rows(i).Item("SECURITYID") & " ' AND USERID='" & dtSeMaster.Rows(i).Item("USERID") & "'")
            If (securityRow.Length > 0) Then
                securityRow(0).Delete()
            End If
        Next
        dsSecurityRight.Tables(0).AcceptChanges()
        dsSecurityRight.Merge(dtSeMaster)
        Try
            ' Get all Directores
            If (CInt(e.ChildrenType) And 32) <> 0 Then

                ' Only rows with an "FD" ID become FolderItems in this pass; the pass for child
                ' type 64 repeats the same steps for "FL" rows and FileItems.
                For i As Integer = 0 To (ds.Tables(0).Rows.Count - 1)

                    If ds.Tables(0).Rows(i).Item("FFID").ToString.StartsWith("FD") Then


                        ' Each SEID is checked for the LIST right once per call. Only SEIDs that
                        ' pass are remembered; a row whose SEID fails is skipped and checked again
                        ' the next time that SEID appears.
                        If Not (list_SEIDs.Contains(ds.Tables(0).Rows(i).Item("SEID"))) Then
                            Dim rowSecurityList As DataRow() = dtSeMaster.Select("SECURITYID='" & ds.Tables(0).Rows(i).Item("SEID") & "'")
                            If Not FileFolderRight(CStr(ds.Tables(0).Rows(i).Item("SEID")), CStr(ds.Tables(0).Rows(i).Item("OWNERID")), RIGHT.LIST, Nothing, rowSecurityList) Then
                                Continue For
                            End If
                            list_SEIDs.Add(ds.Tables(0).Rows(i).Item("SEID"))

                        End If

                        ' IIf evaluates both branches, and its Object result is converted to the
                        ' declared type, so a NULL size becomes the string "0".
                        Dim fsize As String = IIf(IsDBNull(ds.Tables(0).Rows(i).Item("FSIZE")), 0, ds.Tables(0).Rows(i).Item("FSIZE"))
                        Dim nts As String = IIf(IsDBNull(ds.Tables(0).Rows(i).Item("NOTES")), "", ds.Tables(0).Rows(i).Item("NOTES"))
                        Dim crDt As Date = IIf(IsDBNull(ds.Tables(0).Rows(i).Item("CRDATE")), Nothing, ds.Tables(0).Rows(i).Item("CRDATE"))
                        Dim mdDt As Date = IIf(IsDBNull(ds.Tables(0).Rows(i).Item("MDDATE")), Nothing, ds.Tables(0).Rows(i).Item("MDDATE"))
                        Dim sec As String = IIf(IsDBNull(ds.Tables(0).Rows(i).Item("SECTIONID")), "", ds.Tables(0).Rows(i).Item("SECTIONID"))
                        Dim desc As String = IIf(IsDBNull(ds.Tables(0).Rows(i).Item("FDESC")), "", ds.Tables(0).Rows(i).Item("FDESC"))
                        Dim isckout As String = IIf(IsDBNull(ds.Tables(0).Rows(i).Item("CKOUT")), "", ds.Tables(0).Rows(i).Item("CKOUT"))
                        innerItems.Add(New FolderItem(Me, CStr(ds.Tables(0).Rows(i).Item("FNAME")), CStr(ds.Tables(0).Rows(i).Item("FFID")), fsize, crDt, mdDt, CInt(ds.Tables(0).Rows(i).Item("ICONID")), nts, sec, desc, isckout))
                    End If
                Next

            End If

            If (CInt(e.ChildrenType) And 64) <> 0 Then
                For j As Integer = 0 To (ds.Tables(0).Rows.Count - 1)

                    If ds.Tables(0).Rows(j).Item("FFID").ToString.StartsWith("FL") Then


                        If Not (list_SEIDs.Contains(ds.Tables(0).Rows(j).Item("SEID"))) Then
                            Dim rowSecurityList As DataRow() = dtSeMaster.Select("SECURITYID='" & ds.Tables(0).Rows(j).Item("SEID") & "'")
                            If Not FileFolderRight(CStr(ds.Tables(0).Rows(j).Item("SEID")), CStr(ds.Tables(0).Rows(j).Item("OWNERID")), RIGHT.LIST, Nothing, rowSecurityList) Then
                                Continue For
                            End If
                            list_SEIDs.Add(ds.Tables(0).Rows(j).Item("SEID"))

                        End If
                        Dim fsize As String = IIf(IsDBNull(ds.Tables(0).Rows(j).Item("FSIZE")), 0, ds.Tables(0).Rows(j).Item("FSIZE"))
                        Dim nts As String = IIf(IsDBNull(ds.Tables(0).Rows(j).Item("NOTES")), "", ds.Tables(0).Rows(j).Item("NOTES"))
                        Dim crDt As Date = IIf(IsDBNull(ds.Tables(0).Rows(j).Item("CRDATE")), Nothing, ds.Tables(0).Rows(j).Item("CRDATE"))
                        Dim mdDt As Date = IIf(IsDBNull(ds.Tables(0).Rows(j).Item("MDDATE")), Nothing, ds.Tables(0).Rows(j).Item("MDDATE"))
                        Dim sec As String = IIf(IsDBNull(ds.Tables(0).Rows(j).Item("SECTIONID")), "", ds.Tables(0).Rows(j).Item("SECTIONID"))
                        Dim desc As String = IIf(IsDBNull(ds.Tables(0).Rows(j).Item("FDESC")), "", ds.Tables(0).Rows(j).Item("FDESC"))
                        Dim isckout As String = IIf(IsDBNull(ds.Tables(0).Rows(j).Item("CKOUT")), "", ds.Tables(0).Rows(j).Item("CKOUT"))
                        innerItems.Add(New FileItem(Me, CStr(ds.Tables(0).Rows(j).Item("FNAME")), CStr(ds.Tables(0).Rows(j).Item("FFID")), fsize, crDt, mdDt, nts, sec, desc, isckout))
                    End If

                Next

            End If
            Return innerItems
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        Finally
            ' Clears Dowait on every exit, including failures.
            Dowait = False
        End Try
    End Function

    ''' <summary>
    ''' A file compared with this folder always returns -1, so folders sort before files. Folders
    ''' compare by name only in column 0; every other column treats them as equal.
    ''' </summary>
    Public Overrides Function CompareTo(ByVal otherItem As LogicNP.EZNamespaceExtensions.NSEItem, ByVal column As LogicNP.EZNamespaceExtensions.ShellColumn) As Integer
        If TypeOf otherItem Is FileItem Then
            Return -1
        End If
        Dim other As FolderItem = otherItem
        If column.Index = 0 Then
            Return Me.FileFolderName.CompareTo(other.FileFolderName)
        Else
            Return 0
        End If
    End Function



    ''' <summary>
    ''' Throws when CheckMelranexRunning fails. The view gets this folder and the dialog type, and
    ''' when HostType is 1 its right panel is hidden.
    ''' </summary>
    Public Overrides Function GetCustomView() As LogicNP.EZNamespaceExtensions.NSEShellView
        If Not CheckMelranexRunning() Then Throw New Exception
        Try
            Dim view As New FolderView
            view.folder = Me
            view.IsCabinet = False
            view.DialogType = Me.HostType
            If Me.HostType = CType(1, CommonDialogType) Then
                view.ShowRightPanel = False
            End If

            Return view
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try

    End Function

    Public Overrides Function GetChildFromDisplayName(ByVal e As LogicNP.EZNamespaceExtensions.GetChildFromDisplayNameEventArgs) As LogicNP.EZNamespaceExtensions.NSEItem

        WriteLog(e.DisplayName)
        ' In the save case the child is assumed to exist and gets an empty ID. DialogFileName is
        ' saved for the save branch of the OK handler and for SendSaveMessage.
        If (e.AssumeChildExists) Then ' New creation of offline file from Save file browser dialog..This could also be a redundant condition and may cause some unforeseen bug if this condition is removed !! be careful about this ..
            DialogFileName = e.DisplayName
            Return New FileItem(Me, e.DisplayName, "", Filesize, DateCreated, DateModified, Notes, section, FDesc, IsChecout)
        End If
        ' Otherwise the name is looked up in the local mirror; a matching file or directory gets
        ' its ID from the database by name. Names found in neither return Nothing.
        If File.Exists(Path.Combine(CabinetItem.basePath + Me.FileFolderPath, e.DisplayName)) Then

            DialogFileName = e.DisplayName
            Return New FileItem(Me, e.DisplayName, FindChildID(e.DisplayName, "FL"), Me.Filesize, Me.DateCreated, Me.DateModified, Notes, section, FDesc, IsChecout)

        ElseIf Directory.Exists(Path.Combine(CabinetItem.basePath + Me.FileFolderPath, e.DisplayName)) Then
            Return New FolderItem(Me, e.DisplayName, FindChildID(e.DisplayName, "FD"), Filesize, DateCreated, DateModified, FolderIcon, Notes, section, FDesc, IsChecout)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first child ID with the given prefix whose name matches, ignoring case. Returns
    ''' "" when FillFileFolders yields Nothing or no row matches.
    ''' </summary>
    Private Function FindChildID(ByVal name As String, ByVal prefix As String) As String
        Dim ds As DataSet = FillFileFolders(FileFolderID)
        If ds Is Nothing Then Return ""
        For Each row As DataRow In ds.Tables(0).Rows
            Dim ffid As String = row.Item("FFID").ToString
            If ffid.StartsWith(prefix) AndAlso String.Compare(row.Item("FNAME").ToString, name, True) = 0 Then
                Return ffid
            End If
        Next
        Return ""
    End Function
    Public Overrides Function GetChildFromDisplayNameEx(ByVal e As LogicNP.EZNamespaceExtensions.GetChildFromDisplayNameEventArgs) As LogicNP.EZNamespaceExtensions.NSEItem
        ' Removes the protocol prefix so the base class resolves a plain name.
        If e.DisplayName.StartsWith(CabinetItem.protocolPrefix) Then

            e.DisplayName = e.DisplayName.Substring(CabinetItem.protocolPrefix.Length)
        End If

        Return MyBase.GetChildFromDisplayNameEx(e)
    End Function

End Class
