' Keeps process-wide state for the shell extension: one database wrapper, the current user id read
' from the registry, an admin flag, a cached table of security rows and an icon cache that grows
' on demand. ConnectDatabase has to run first, because it creates the wrapper that the listing
' queries, the checkout test and both rights checks call, and it also sets the culture and the
' admin flag. The icon cache keeps three collections aligned by position. Most methods log an
' exception, show it only when the shared error flag is set, and return a default value; the two
' rights checks rethrow instead.
Imports DBOperation
Imports System.Data
Imports DVCommon.ModMain
Imports System.Threading
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Globalization
Imports Microsoft.Win32

Module Module1
    ''' <summary>
    ''' Shared database wrapper that stays Nothing until ConnectDatabase opens a connection;
    ''' ConnectDatabase sets it back to Nothing when opening fails.
    ''' </summary>
    Public objDB As clsSQLDBOperation
    Public Show_Error As Boolean = True
    Public clsIcon As New clsGetIcon
    ''' <summary>
    ''' Keys of the cached icons. GetIconIDX appends a key here, an image to imglstMain and an item
    ''' to iconCombo together, so position i means the same icon in all three.
    ''' </summary>
    Public IconArrayMain As New ArrayList
    Friend WithEvents imglstMain As New DevExpress.Utils.ImageCollection()
    Public iconCombo As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Public connectionString As String
    ''' <summary>
    ''' Backing field for ProfileWidth, starting at 150.
    ''' </summary>
    Private _ProfileWidth As Integer = 150
    Public DialogFileName As String
    Public Const MELRANEX_IDENTITY_SB As String = "MELRANEX_IDENTITY_SMB_V5.7"
    Public Const DVSB_MESSAGEFROM As String = "MELRANEX_TO_SHELL"
    ''' <summary>
    ''' Per-user application-data folder with a trailing backslash, so file names can be appended
    ''' directly.
    ''' </summary>
    Public DVDrivePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Melranex\DropShadow\"
    Public Dowait As Boolean = False
    ''' <summary>
    ''' Set by ConnectDatabase. When it is True, the security-id overload of FileFolderRight grants
    ''' every right without a lookup, and so does the stored-procedure overload when it gets no UID.
    ''' </summary>
    Public blnIsAdmin As Boolean = False
    Public Cl_En As New CultureInfo("en-US", True)
    Public curLanguage As String = ""
    ''' <summary>
    ''' Each value equals the one-based position of its flag in a URIGHTS string and the RIGHTID
    ''' sent to the FILEFOLDERRIGHT procedure.
    ''' </summary>
    Enum RIGHT
        LIST = 1
        PREVIEW = 2
        READ = 3
        NEWFILE = 4
        CREATEVERSION = 5
        UNDOCHECKOUT = 6
        OVERWRITEANDDELETE = 7
        CHANGESECURITY = 8
        CHANGEOWNER = 9
        NEWFOLDER = 10
        EXPORT = 11
        SETAVAILABLEPROFILE = 12
    End Enum
    ''' <summary>
    ''' Cached security rows that FileFolderRight filters by SECURITYID; ConnectDatabase disposes
    ''' and clears it on each new connection.
    ''' </summary>
    Public dsSecurityRight As DataSet
    Private Delegate Sub Display()
    ''' <summary>
    ''' Win32 call; passing -1 for both the minimum and maximum asks Windows to trim the working set
    ''' of the process.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean

    Public ReadOnly Property UserID() As String
        Get
            ' Read from the registry on every access and never cached. If the key is absent,
            ' OpenSubKey returns Nothing and this access throws.
            Return Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("SYSLG")
        End Get
    End Property

    Public Property ProfileWidth() As Integer
        Get
            Return _ProfileWidth
        End Get
        Set(ByVal value As Integer)
            ' Values at or below 75 are clamped. Setting 40 stores 75, while setting 200 stores
            ' 200.
            If value <= 75 Then
                value = 75
            End If
            _ProfileWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Trims the working set of the current process; a failure is logged and not rethrown.
    ''' </summary>
    Sub OptimizeMemory()
        Try
            Dim Proc As Process = System.Diagnostics.Process.GetCurrentProcess()
            SetProcessWorkingSetSize(Proc.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Calls FILLFOLDERFILES in mode 3 for the given parent id and the current user, with VIEW
    ''' False. On an error the result is never assigned.
    ''' </summary>
    Public Function FillFileFolders(ByVal ParflfdID As String) As DataSet
        Dim dataSetReturn As DataSet
        Try
            Dim paramName As ArrayList = New ArrayList()
            paramName.Add("INTID")
            paramName.Add("FID")
            paramName.Add("UID")
            paramName.Add("VIEW")
            Dim paramValue As ArrayList = New ArrayList()
            paramValue.Add(3)
            paramValue.Add(ParflfdID)
            paramValue.Add(UserID)
            paramValue.Add(False)
            dataSetReturn = objDB.storeProcedureDataset("FILLFOLDERFILES", paramName, paramValue, Nothing, Nothing, Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        Return dataSetReturn
    End Function

    ''' <summary>
    ''' Calls SELECTDRFL in mode 1 with FLID 0 for the current user. The name list and the value
    ''' list pair up by position, so both must be added in the same order.
    ''' </summary>
    Public Function FillMelranex() As DataSet
        Dim dataSetReturn As DataSet
        Try
            Dim paramName As ArrayList = New ArrayList()
            paramName.Add("INTID")
            paramName.Add("FLID")
            paramName.Add("UID")

            Dim paramValue As ArrayList = New ArrayList()
            paramValue.Add(1)
            paramValue.Add(0)
            paramValue.Add(UserID)
            dataSetReturn = objDB.storeProcedureDataset("SELECTDRFL", paramName, paramValue, Nothing, Nothing, Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
        Return dataSetReturn
    End Function
    ''' <summary>
    ''' Divides by 1024 once per unit. Each / gives a Double that is rounded back into the Long, so
    ''' 1536 bytes becomes 2 KB and 1048576 bytes reaches 1024 KB and moves on to 1 MB.
    ''' </summary>
    Public Function SizeStrFromLength(ByVal length As Long) As String
        Try
            If length <= 0 Then
                Return "0 bytes"
            End If
            length = length / 1024 ' KB
            If length < 1024 Then
                Return length.ToString + " KB"
            End If
            length = length / 1024 ' MB
            If length < 1024 Then
                Return length.ToString + " MB"
            End If
            length = length / 1024 ' GB
            Return length.ToString + " GB"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the cache position of the icon for an extension, ownership mode and link flag, and
    ''' builds and stores the icon on the first request.
    ''' </summary>
    Public Function GetIconIDX(ByVal ext As String, Optional ByVal chkmode As Integer = 0, Optional ByVal blnIsLink As Boolean = False) As Integer
        Try
            Dim iconIDX As Integer = -1
            Dim iconIDXstr As String

            ' A blank extension uses the key Dirgh, and that same value goes to GetDefaultIcon.
            If ext.Trim = "" Then
                ext = "Dirgh"
            End If
            iconIDXstr = ext
            ' The mode adds a suffix to the key: 0 adds nothing, 1 adds "Me" and 2 adds "Others".
            ' Any other mode leaves the bare extension.
            Select Case chkmode
                Case 0
                    iconIDXstr = ext
                Case 1
                    iconIDXstr = ext & "Me"
                Case 2
                    iconIDXstr = ext & "Others"
            End Select

            ' Links add one more letter and move chkmode to 3, 4 or 5 before it reaches
            ' GetDefaultIcon. For example, extension "doc" in mode 1 as a link gives the key
            ' "docMeM" and mode 4.
            If blnIsLink Then
                If chkmode = 0 Then
                    iconIDXstr = iconIDXstr + "N"
                    chkmode = 3
                ElseIf chkmode = 1 Then
                    iconIDXstr = iconIDXstr + "M"
                    chkmode = 4
                ElseIf chkmode = 2 Then
                    iconIDXstr = iconIDXstr + "O"
                    chkmode = 5
                End If
            End If


            ' On a miss, the new bitmap, a combo item whose image index and value are that
            ' bitmap's position, and the key are all appended, which keeps the three positions
            ' equal.
            iconIDX = IconArrayMain.IndexOf(iconIDXstr)
            If iconIDX = -1 Then
                imglstMain.Images.Add((clsIcon.GetDefaultIcon(ext, CShort(chkmode), True)).ToBitmap)
                iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", imglstMain.Images.Count - 1, imglstMain.Images.Count - 1)})
                IconArrayMain.Add(iconIDXstr)
                iconIDX = IconArrayMain.IndexOf(iconIDXstr)
            End If
            Return iconIDX
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a user id is stored, the LIn registry value is "True" and a matching
    ''' client process is running. Every other path starts the client executable from AppPath and
    ''' returns False.
    ''' </summary>
    Public Function CheckMelranexRunning() As Boolean
        Dim ProcessToCheck1 As Process()
        Try

            ' With no stored user id, the client is launched without showing any message.
            If UserID = "" Then
                Process.Start(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("AppPath") & "\dvClient.exe")
                Return False
            Else
                ProcessToCheck1 = Process.GetProcessesByName("dvClient")
                If Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("LIn") = "True" Then
                    If ProcessToCheck1.Length > 0 Then
                        Return True
                    End If
                End If
                DevExpress.XtraEditors.XtraMessageBox.Show((My.Resources.Message1 & vbCrLf & My.Resources.Message2), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Process.Start(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("AppPath") & "\dvClient.exe")
            End If
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True at once when a wrapper already exists, so the culture, the admin flag and the
    ''' cache reset happen only on a successful first connect.
    ''' </summary>
    Public Function ConnectDatabase() As Boolean
        Try
            If objDB Is Nothing = False Then
                Return True
            End If
            curLanguage = Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False).GetValue("LNCULTURE").ToString
            ' Only tr-TR changes the culture, and only for the current thread; any other value
            ' keeps the existing culture.
            Select Case curLanguage


                Case "tr-TR"
                    System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("tr-TR", False)
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("tr-TR", False)


            End Select


            Dim dbid, dbname, dbPwd As String
            dbid = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("SQLInstanceName")
            dbname = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB").GetValue("DBName")
            dbPwd = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB").GetValue("DBpwd")
            ' The stored password is decrypted only when it is non-empty; an empty one goes into
            ' the connection string unchanged.
            If dbPwd <> "" Then
                dbPwd = Decrypt(dbPwd, "<PASSPHRASE>", "<SALT>", "MD5", 9, "<INIT_VECTOR>", 192)
            End If

            ' MultipleActiveResultSets lets several commands or readers stay open on one
            ' connection.
            connectionString = "Data Source=" + dbid + ";Initial Catalog=" + dbname + ";MultipleActiveResultSets=True;User ID=DVSBSA;password =" + dbPwd
            objDB = New clsSQLDBOperation(connectionString)
            If objDB.blnConOpen Then

                ' The user counts as admin when the lookup in group GR0001 returns anything other
                ' than "-1". Apostrophes in the id are doubled before they go into the SQL text.
                If CStr(objDB.cmdExecuteScalar("SELECT USERID FROM USERGROUP WHERE USERID='" & Replace(UserID, "'", "''") & "' AND GROUPID='GR0001'", False)) <> "-1" Then
                    blnIsAdmin = True
                Else
                    blnIsAdmin = False
                End If
                ' Drops security rows from an earlier session. When the cache is already Nothing,
                ' Dispose throws and the empty Catch ignores it.
                Try
                    dsSecurityRight.Dispose()
                    dsSecurityRight = Nothing
                Catch Ex As Exception
                End Try
                Return objDB.blnConOpen
            End If
            ' Not kept when the open failed, so the next call connects again.
            objDB = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when exactly one matching row is checked out by the current user. An id
    ''' shorter than two characters throws in Substring and ends in the Catch, which returns False.
    ''' </summary>
    Public Function IsCheckoutByMe(ByVal filefolderId As String) As Boolean
        Dim cnt As Int16
        Try

            ' The prefix picks the table: FD queries FOLDERSTRUCTURE and FL queries CONTAINER. Any
            ' other prefix returns False without a query, and so does an id exactly 15 characters
            ' long.
            If filefolderId.Substring(0, 2) = "FD" Then
                If filefolderId.Length = 15 Then
                    Return False
                End If
                ' cnt is an Int16, so the COUNT result is narrowed to it.
                cnt = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE   FOLDERID='" + Replace(filefolderId, "'", "''") + "' AND CHECKOUTBY = '" & Replace(UserID, "'", "''") & "'", False)
                If cnt = 1 Then
                    Return True
                Else
                    Return False

                End If
            ElseIf filefolderId.Substring(0, 2) = "FL" Then
                If filefolderId.Length = 15 Then
                    Return False
                End If
                cnt = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE   FILEID='" + Replace(filefolderId, "'", "''") + "' AND CHECKOUTBY = '" & Replace(UserID, "'", "''") & "'", False)
                If cnt = 1 Then
                    Return True
                Else
                    Return False

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds a combo item for the most recently added image, using its position as both the image
    ''' index and the value.
    ''' </summary>
    Private Sub AddIcone()
        iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", imglstMain.Images.Count - 1, imglstMain.Images.Count - 1)})
    End Sub
    ''' <summary>
    ''' Admin always passes. A missing security id hands the check to the stored-procedure overload
    ''' for strFileiD, and the owner passes. Otherwise the security rows decide.
    ''' </summary>
    Public Function FileFolderRight(ByVal Secuid As String, ByVal OwnId As String, ByVal FR As RIGHT, Optional ByVal strFileiD As String = Nothing, Optional ByVal drsecTable() As System.Data.DataRow = Nothing) As Boolean
        Try
            Dim l As Integer
            Dim i As Integer
            Dim RightID As Integer

            If blnIsAdmin = True Then 'User is Admin
                Return True
            End If
            ' In Visual Basic, comparing a string with "" is already True for Nothing, so the
            ' first test covers both cases.
            If Secuid = "" OrElse Secuid = Nothing Then
                Return FileFolderRight(strFileiD, FR, Nothing)

            End If
            If UserID = OwnId Then
                Return True
            End If
            Select Case FR
                Case RIGHT.LIST
                    RightID = 1
                Case RIGHT.PREVIEW
                    RightID = 2
                Case RIGHT.READ
                    RightID = 3
                Case RIGHT.NEWFILE
                    RightID = 4
                Case RIGHT.CREATEVERSION
                    RightID = 5
                Case RIGHT.UNDOCHECKOUT
                    RightID = 6
                Case RIGHT.OVERWRITEANDDELETE
                    RightID = 7
                Case RIGHT.CHANGESECURITY
                    RightID = 8
                Case RIGHT.CHANGEOWNER
                    RightID = 9
                Case RIGHT.NEWFOLDER
                    RightID = 10
                Case RIGHT.EXPORT
                    RightID = 11
                Case RIGHT.SETAVAILABLEPROFILE
                    RightID = 12
            End Select
            ' When no rows are passed in, they are filtered out of the cached dsSecurityRight by
            ' security id.
            If drsecTable Is Nothing = True Then
                If dsSecurityRight Is Nothing = False Then
                    drsecTable = dsSecurityRight.Tables(0).Select("SECURITYID='" + Secuid + "'")
                End If
            End If
            If drsecTable.Length = 0 Then
            End If
            i = 0
            ' The first row whose USERID starts with "UR" decides at once. Any other row grants
            ' only if no UR row follows. For READ, position 3 is checked, so "YYNYYYYYYYYY" on a
            ' UR row denies even after a granting group row.
            For l = 0 To drsecTable.Length - 1
                If drsecTable(l).Item("USERID").ToString.StartsWith("UR") Then
                    If drsecTable(l).Item("URIGHTS").ToString.Substring(RightID - 1, 1) = "Y" Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    If drsecTable(l).Item("URIGHTS").ToString.Substring(RightID - 1, 1) = "Y" Then
                        i = -1
                    End If
                End If
            Next
            If i <> 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            ' Unlike most methods here, this one rethrows after logging, so callers must handle
            ' the exception.
            Throw ex
        Finally
        End Try
    End Function
    Public Function FileFolderRight(ByVal fid As String, ByVal FR As RIGHT, Optional ByVal UID As String = Nothing) As Boolean
        Try
            Dim prmNames As ArrayList
            Dim prmValues As ArrayList
            Dim csrid As Integer
            Dim RightID As Integer
            If UID Is Nothing = False Then
                ' When a UID is given, admin status is queried for that user and blnIsAdmin is
                ' ignored.
                If objDB.cmdExecuteScalar("SELECT USERID FROM USERGROUP WHERE GROUPID='GR0001' AND USERID='" & Replace(UID, "'", "''") & "'", False).ToString = UID.ToString Then
                    Return True
                End If
            Else
                If blnIsAdmin = True Then 'User is Admin
                    Return True
                End If
            End If
            Select Case FR
                Case RIGHT.LIST
                    RightID = 1
                Case RIGHT.PREVIEW
                    RightID = 2
                Case RIGHT.READ
                    RightID = 3
                Case RIGHT.NEWFILE
                    RightID = 4
                Case RIGHT.CREATEVERSION
                    RightID = 5
                Case RIGHT.UNDOCHECKOUT
                    RightID = 6
                Case RIGHT.OVERWRITEANDDELETE
                    RightID = 7
                Case RIGHT.CHANGESECURITY
                    RightID = 8
                Case RIGHT.CHANGEOWNER
                    RightID = 9
                Case RIGHT.NEWFOLDER
                    RightID = 10
                Case RIGHT.EXPORT
                    RightID = 11
                Case RIGHT.SETAVAILABLEPROFILE
                    RightID = 12
            End Select


            ' Parameters pair by position. SETEMPID is always DBNull, and UID falls back to the
            ' current user.
            prmNames = New ArrayList()
            prmValues = New ArrayList()
            prmNames.Add("FLFDID")
            prmValues.Add(fid)
            prmNames.Add("UID")
            If UID Is Nothing Then
                prmValues.Add(UserID)
            Else
                prmValues.Add(UID)
            End If
            prmNames.Add("SETEMPID")
            prmValues.Add(DBNull.Value)
            prmNames.Add("RIGHTID")
            prmValues.Add(RightID)
            csrid = objDB.storeProcedureScalar("FILEFOLDERRIGHT", prmNames, prmValues, Nothing, Nothing, Nothing, Nothing)
            ' Any nonzero scalar from the procedure grants the right.
            If csrid <> 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Deletes zero-length files in the folder itself, not in subfolders. DoEvents after each
    ''' deletion lets the UI process messages.
    ''' </summary>
    Public Function ClearZeroKBFiles(ByVal FolderPath As String) As Boolean
        Try
            For Each file As String In System.IO.Directory.GetFiles(FolderPath)
                If IO.File.Exists(file) AndAlso FileLen(file) = 0 Then
                    System.IO.File.Delete(file)
                    Application.DoEvents()
                End If
            Next
            ' Files deleted before an exception stay deleted, even though the method then returns
            ' False.
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Return False
        End Try
    End Function

End Module
