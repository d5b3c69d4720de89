' Shared helpers and global state for a WinForms client built on DevExpress controls and a
' Firebird database. They read message text from an embedded XML resource, read and write a
' per-user XML settings file under the roaming application data folder, and resolve shell icons
' for file extensions into a cache keyed by extension. They also apply DevExpress skins, check
' file and folder rights through stored procedures called on objDB, and append to a size-capped
' log. Most methods catch their own exceptions, log them through WriteLog, and show a message box
' only when Show_Error is set, so callers usually get a default value instead of an exception.
' objDB and IconArrayMain must be assigned before GetPath, filefolderright or GetIconIDX run.
Imports System.Xml
Imports DBOperation
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Repository
Imports Microsoft.Win32
Imports FirebirdSql.Data.FirebirdClient
Imports System.Text.RegularExpressions

Module modOpenvault

#Region " Declarations "
    Public strDVTitle As String = "ZenriMex"

    ''' <summary>
    ''' Parallel lists of stored-procedure parameter names and values, paired by index; GetPath
    ''' rebuilds them and sets both to Nothing in its Finally block, so no caller can rely on their
    ''' contents after a GetPath call.
    ''' </summary>
    Public arrParam As ArrayList
    Public arrValue As ArrayList
    Public msgForm As XtraMessageBox
    Public objDB As clsDBOperation
    ''' <summary>
    ''' Shared reader that GetPath fills and always closes in its Finally block when it is not
    ''' Nothing.
    ''' </summary>
    Public fbReader As FbDataReader

    ''' <summary>
    ''' Sent as the UID parameter when filefolderright asks the database for a right.
    ''' </summary>
    Public strUserId As String
    ''' <summary>
    ''' Reloaded from the embedded resource on every Message call, so after any call it holds the
    ''' whole message document.
    ''' </summary>
    Public xmldoc As New XmlDocument

    ''' <summary>
    ''' GetIconIDX adds a combo item whose value and image index are iconList's last position, so
    ''' the combo's items refer to images in this list.
    ''' </summary>
    Public iconList As New System.Windows.Forms.ImageList
    Public iconCombo As New RepositoryItemImageComboBox

    ''' <summary>
    ''' Extensions in the order their icons were added; GetIconIDX returns a position in this list
    ''' as the icon index, so it must grow in step with the image list passed to GetIconIDX.
    ''' </summary>
    Public IconArrayMain As ArrayList
    Public newImage As System.Drawing.Icon

    ''' <summary>
    ''' filefolderright returns True at once for admins, before any database lookup.
    ''' </summary>
    Public blnIsAdmin As Boolean 'determines whether the user is Admin or not.

    ''' <summary>
    ''' Implicit numbering continues from FLIST, so FREAD is 2 and FCHANGEOWNER is 9;
    ''' filefolderright sends the same number as RIGHTID.
    ''' </summary>
    Public Enum RIGHT
        FLIST = 1
        FREAD
        FWRITEVERSION
        FWRITE
        FDELETE
        FCHANGEPROFILE
        FUNDOCHECKOUT
        FCHANGESECURITY
        FCHANGEOWNER
    End Enum

    Private nIndex = 0

    ''' <summary>
    ''' When True, caught exceptions are also shown in a message box, and GetIconIDX rethrows
    ''' instead of returning a default.
    ''' </summary>
    Public Show_Error As Boolean = False
#End Region

    ''' <summary>
    ''' OptimizeMemory passes -1 for both sizes, which asks Windows to trim as many pages as it can
    ''' from the process working set.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, _
                                                                            ByVal min As Int32, _
                                                                            ByVal max As Int32) As Boolean

    ''' <summary>
    ''' Shell flags combined in GetDefaultIcon: return an icon handle, small or large size, and look
    ''' up by name and extension only, so the file does not need to exist.
    ''' </summary>
    Private Const SHGFI_ICON As Int32 = &H100
    Private Const SHGFI_SMALLICON As Int32 = 1
    Private Const SHGFI_LARGEICON As Int32 = 0
    Private Const SHGFI_UseFileAttributes As Int32 = &H10

    ''' <summary>
    ''' Frees the native icon handle that SHGetFileInfo hands back, once a managed copy has been
    ''' made.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean


    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" ( _
       ByVal pszPath As String, _
       ByVal dwFileAttributes As Int32, _
       ByRef psfi As SHFILEINFO, _
       ByVal cbFileInfo As Int32, _
       ByVal uFlags As Int32) As IntPtr

    ''' <summary>
    ''' Layout must match the Win32 SHFILEINFO structure: the two fixed-length strings are
    ''' marshalled inline as buffers of 260 and 80 characters.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Int32
        Public dwAttributes As Int32
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

    ''' <summary>
    ''' Returns a managed icon for a file extension, or Nothing after logging if anything throws.
    ''' </summary>
    Public Function GetDefaultIcon(ByVal [extension] As String, ByVal flgMode As Short, Optional ByVal UseSmallIcon As Boolean = True) As Icon
        Try
            Dim hRslt As IntPtr
            Dim stInfo As SHFILEINFO
            stInfo = New SHFILEINFO
            ' Buffers are pre-filled to the same lengths as their SizeConst so the marshalled
            ' structure has the expected size.
            stInfo.szDisplayName = New String(Chr(0), 260)
            stInfo.szTypeName = New String(Chr(0), 80)

            If UseSmallIcon Then
                hRslt = SHGetFileInfo([extension], 0, stInfo, Marshal.SizeOf(stInfo), SHGFI_ICON Or SHGFI_SMALLICON Or SHGFI_UseFileAttributes)
            Else
                hRslt = SHGetFileInfo([extension], 0, stInfo, Marshal.SizeOf(stInfo), SHGFI_ICON Or SHGFI_LARGEICON Or SHGFI_UseFileAttributes)
            End If

            ' FromHandle does not own the native handle, so the icon is cloned into a managed copy
            ' before the handle is destroyed; returning ico itself would leave it pointing at a
            ' freed handle.
            Dim ico As Icon = System.Drawing.Icon.FromHandle(stInfo.hIcon)
            Dim icoCopy As Icon = CType(ico.Clone(), Icon)
            ico.Dispose()
            DestroyIcon(stInfo.hIcon)
            Return icoCopy

        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner text of the first element named tag in the embedded message resource; an
    ''' unknown tag makes Item(0) Nothing, which throws, is logged, and leaves the result Nothing.
    ''' </summary>
    Public Function Message(ByVal tag As String) As String

        Try

            xmldoc.Load(New IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(modOpenvault), "msgOpvault.xml")))

            Dim xmlnode As XmlNodeList = xmldoc.GetElementsByTagName(tag)

            Message = xmlnode.Item(0).InnerText

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads the settings file, replaces the text of the first element whose name is the lowercased
    ''' tagname, then saves the whole document back to the same path.
    ''' </summary>
    Public Sub editXml(ByVal tagname As String, ByVal text As String, Optional ByVal blnAddremove As Boolean = False)
        Dim xmldocfav As New XmlDocument
        Dim xmlnode As XmlNodeList

        Try
            xmldocfav.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Docsvault\ZenriMex.xml")

            xmlnode = xmldocfav.GetElementsByTagName(tagname.ToLower)


            If tagname.ToLower = "shortcut" Then
                'if user chooses to add the values then the value will get appended to existing value. Otherwise, normally set the Inner Text of tag
                If blnAddremove = True Then
                    xmlnode.Item(0).InnerText = xmlnode(0).InnerText & "@" & text
                Else
                    xmlnode.Item(0).InnerText = text
                End If
            Else
                xmlnode.Item(0).InnerText = text
            End If

            xmldocfav.Save(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Docsvault\ZenriMex.xml")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads from the same settings file that editXml writes, with the tag lowercased the same way;
    ''' a missing file or tag is logged and the function returns Nothing.
    ''' </summary>
    Public Function getXml(ByVal tag As String) As String
        Dim xmldoc2 As New XmlDocument
        Dim xmlnode As XmlNodeList
        Dim strDvfile As String
        Try
            strDvfile = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Docsvault\ZenriMex.xml"
            xmldoc2.Load(strDvfile)
            xmlnode = xmldoc2.GetElementsByTagName(tag.ToLower)

            Return xmlnode.Item(0).InnerText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Asks the GETPATH procedure for the path of a file or folder id, with STATE fixed to "N", and
    ''' returns the first column of the first row.
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String) As String
        Try
            arrParam = New ArrayList()
            arrValue = New ArrayList()

            arrParam.Add("FID")
            arrValue.Add(filefolderid)
            arrParam.Add("STATE")
            arrValue.Add("N")

            fbReader = objDB.storeProcedureReader("GETPATH", arrParam, arrValue)
            If fbReader.Read Then
                GetPath = fbReader(0).ToString
                ' An empty path and any exception both yield the marker "False>False"; if the
                ' procedure returns no row at all, the result stays Nothing.
                If GetPath = "" Then
                    GetPath = "False" & ">" & "False"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            GetPath = "False" & ">" & "False"
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            If Not fbReader Is Nothing Then
                fbReader.Close()
            End If
            ' The command object is disposed after every call, so each call that uses objDB must
            ' create its command again.
            objDB.fbCmd.Dispose()
            arrParam = Nothing
            arrValue = Nothing
        End Try
    End Function

    Public Sub OptimizeMemory()
        Try
            Dim currentProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
            SetProcessWorkingSetSize(currentProcess.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when StrValue contains any character listed in Pattern; if both strings contain
    ''' "]" or both contain "+", it returns True at once without using a regular expression.
    ''' </summary>
    Public Function Checkstring(ByVal StrValue As String, ByVal Pattern As String) As Boolean
        Dim MyMatch As Match
        Try
            If (InStr(StrValue, "]") > 0 And InStr(Pattern, "]") > 0) Or (InStr(StrValue, "+") > 0 And InStr(Pattern, "+") > 0) Then
                Return True
            Else
                ' Pattern is turned into a regex character class: "]" and "+" are removed,
                ' backslash is doubled and caret escaped. Inside a class, a character written
                ' twice still matches just that character. For example, Pattern "/:*?" becomes
                ' "([/:*?])" and StrValue "a:b" matches on ":", giving True.
                Pattern = Pattern.Replace("]", "")
                Pattern = Pattern.Replace("\", "\\")
                Pattern = Pattern.Replace(")", "))")
                Pattern = Pattern.Replace("(", "((")
                Pattern = Pattern.Replace("{", "{{")
                Pattern = Pattern.Replace("}", "}}")
                Pattern = Pattern.Replace("^", "\^")
                Pattern = Pattern.Replace("+", "")
                Pattern = Pattern.Replace("""", """""")
                Pattern = "([" & Pattern & "])"
                MyMatch = Regex.Match(StrValue, Pattern)

                If MyMatch.Success Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the cached icon index for an extension, adding the shell icon on first use so each
    ''' extension is looked up only once.
    ''' </summary>
    Public Function GetIconIDX(ByRef imgMain As System.Windows.Forms.ImageList, ByVal ext As String) As Integer
        Dim flg As Integer
        Try
            ' Blank extensions share one placeholder key, so every extensionless entry gets the
            ' same icon.
            If ext.Trim = "" Then
                ext = "Dirgh"
            End If

            flg = -1
            flg = IconArrayMain.IndexOf(ext)

            ' On a miss the icon is appended to imgMain and the extension to IconArrayMain, so the
            ' returned position equals the new image's index only while the two lists hold the
            ' same number of entries.
            If flg = -1 Then
                imgMain.Images.Add(GetDefaultIcon(ext, 0, True))
                iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", iconList.Images.Count - 1, iconList.Images.Count - 1)})
                IconArrayMain.Add(ext)
                flg = IconArrayMain.IndexOf(ext)
            End If
            GetIconIDX = flg
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                Throw ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Skin ids 0 to 9 each pick one named DevExpress skin and turn off the default and XP-theme
    ''' look; any other id leaves the form's look unchanged.
    ''' </summary>
    Public Sub SkinSettings(ByVal frm As XtraForm, ByVal skinid As Short)
        Try
            Select Case skinid
                Case 0
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Caramel"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 1
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Money Twins"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 2
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Lilian"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 3
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "The Asphalt World"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 4
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "iMaginary"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 5
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Coffee"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 6
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Liquid Sky"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 7
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "London Liquid Sky"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 8
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Glass Oceans"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 9
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Stardust"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
            End Select


            ' Loads the application icon from the embedded resource into newImage, which
            ' LoadApplicationIcon uses, so a form gets a real icon only after SkinSettings has run
            ' at least once.
            newImage = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(modOpenvault), "AppIcon.ico"))

            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Assigns the icon cached by SkinSettings; before that call, newImage is Nothing.
    ''' </summary>
    Public Sub LoadApplicationIcon(ByVal frm As System.Windows.Forms.Form)
        Try
            frm.Icon = newImage
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same id-to-skin mapping as SkinSettings, applied to a navigation bar, without loading the
    ''' application icon.
    ''' </summary>
    Public Sub SkinSettingsForNavigationBar(ByVal NvCtrl As NavBarControl, ByVal skinid As Short)
        Try
            Select Case skinid
                Case 0
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Caramel"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 1
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Money Twins"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 2
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Lilian"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 3
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "The Asphalt World"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 4
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "iMaginary"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 5
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Coffee"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 6
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Liquid Sky"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 7
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "London Liquid Sky"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 8
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Glass Oceans"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 9
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Stardust"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
            End Select
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the current user holds the given right on a file or folder id. Admins pass
    ''' at once; no returned row or any exception gives the default False.
    ''' </summary>
    Public Function filefolderright(ByVal fid As String, ByVal FR As RIGHT) As Boolean
        Dim fbRead As FbDataReader
        Dim mode As Integer
        Try
            If blnIsAdmin Then
                Return True
            End If

            ' A 15-character id is cut to its first 10 characters, so "AB12345678XYZ99" is checked
            ' as "AB12345678".
            If fid.Length = 15 Then
                fid = fid.Substring(0, 10)
            End If

            Select Case FR
                Case RIGHT.FLIST
                    mode = 1
                Case RIGHT.FREAD
                    mode = 2
                Case RIGHT.FWRITEVERSION
                    mode = 3
                Case RIGHT.FWRITE
                    mode = 4
                Case RIGHT.FDELETE
                    mode = 5
                Case RIGHT.FCHANGEPROFILE
                    mode = 6
                Case RIGHT.FUNDOCHECKOUT
                    mode = 7
                Case RIGHT.FCHANGESECURITY
                    mode = 8
                Case RIGHT.FCHANGEOWNER
                    mode = 9
            End Select

            ' Local lists that hide the module-level arrParam and arrValue, so this check does not
            ' disturb them.
            Dim arrParam As New ArrayList
            Dim arrValue As New ArrayList

            ' Ids starting with "FD" or "DR" are sent as INTID 2 and everything else as INTID 1; a
            ' "DR" id is first replaced by the folderid whose folderheader matches it. An id
            ' shorter than 2 characters throws here and yields False.
            If fid.Substring(0, 2) = "FD" Then
                arrParam.Add("INTID")
                arrValue.Add("2")
            ElseIf fid.Substring(0, 2) = "DR" Then
                arrParam.Add("INTID")
                arrValue.Add("2")
                fid = objDB.cmdExecuteScalar("select folderid from folderstructure where folderheader='" & fid.Replace("'", "''") & "'", False)
            Else
                arrParam.Add("INTID")
                arrValue.Add("1")
            End If

            arrParam.Add("UID")
            arrValue.Add(strUserId)
            arrParam.Add("FLID")
            arrValue.Add(fid)
            arrParam.Add("RIGHTID")
            arrValue.Add(mode)

            fbRead = objDB.storeProcedureReader("FILEFOLDERRIGHT", arrParam, arrValue)

            If fbRead.Read Then
                ' The right is granted only when the procedure echoes back the id that was sent,
                ' which for "DR" ids is the looked-up folderid.
                If fbRead(0) = fid Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            If Not fbRead Is Nothing Then
                fbRead.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the OpenVault value only when it is absent, so an existing value under the key is
    ''' never overwritten.
    ''' </summary>
    Public Sub createRegistry()
        Try
            If Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB").GetValue("OpenVault") Is Nothing Then
                Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("OpenVault", "DocsVault")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends one line with the current time in brackets to a log in the roaming application data
    ''' folder; every catch block in the module ends up here.
    ''' </summary>
    Public Sub WriteLog(ByVal action As String)

        Dim sw As IO.StreamWriter

        Try
            If Not IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\DVClient_Log.log") Then
                sw = IO.File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\DVClient_Log.log")
            ElseIf FileLen(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\DVClient_Log.log") > 1000000 Then
                IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\DVClient_Log.log")
                sw = IO.File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\DVClient_Log.log")
            Else
                sw = IO.File.AppendText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\DVClient_Log.log")
            End If

            sw.WriteLine("[" & Now & "] " & action)
        Catch ex As Exception
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try

    End Sub
End Module
