' Runs as a custom installer action through the Install and Uninstall overrides. Install creates
' the application data folders, seeds or refreshes encrypted values under the separate SYSDSBK key
' according to the version recorded there, resolves appPath, copies OCR and imaging libraries into
' Bin, re-registers wshom.ocx, creates shortcuts, fills in missing server settings and registers
' dvValid.dll for COM. Uninstall stops the manager process, removes the Windows services,
' shortcuts and logs, and then asks through frmUninstaller whether to delete data, handing
' database cleanup to a PostUninstaller copied to the temp folder. Applocation must run before any
' helper that appends file names to appPath.
Imports System.IO
Imports Microsoft.Win32
Imports System.Environment
Imports System.Configuration.Install
Imports TaskScheduler
Imports System.ServiceProcess
Imports IWshRuntimeLibrary
Imports System.Text
Imports System.Runtime.InteropServices
Imports DVCommon

<System.ComponentModel.RunInstaller(True)> Public Partial Class frmInstaller
    Inherits System.Configuration.Install.Installer
    ''' <summary>
    ''' Read in Uninstall from the InstallDBbyUs value. When True, open database sessions are ended
    ''' and, if the user deletes data, PostUninstaller is launched.
    ''' </summary>
    Dim blninstallSQL As Boolean
    ''' <summary>
    ''' Install directory ending in a backslash, set by Applocation. File names are appended
    ''' directly to it, so it stays empty until Applocation has run.
    ''' </summary>
    Dim appPath As String
    ''' <summary>
    ''' True when the installer passed a non-empty ALLUSERS property. It picks all-users or per-user
    ''' shortcut folders and is saved as AllUser so Uninstall can find the same folders.
    ''' </summary>
    Dim blnAllUser As Boolean

    ''' <summary>
    ''' Scratch string reused for each Shell command line and, in Uninstall, once for the documents
    ''' folder path.
    ''' </summary>
    Dim strPath As String
    ''' <summary>
    ''' Desktop folder found by DeskTopIcon or DeleteDesktopProgramFiles. If the WSH lookup fails,
    ''' the value left from earlier is kept.
    ''' </summary>
    Dim deskTop As String
    ''' <summary>
    ''' Programs folder under the Start menu, set by ProgramMenu or DeleteDesktopProgramFiles before
    ''' shortcut paths are built from it.
    ''' </summary>
    Dim startProgram As String

    Private xForm As Form
    Private rect As Rectangle

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Runs every step in one sequence inside an outer Try, so an exception at any point skips all
    ''' later steps and is shown only when show_error is set.
    ''' </summary>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        Try

            Dim strVersion As String
            Dim strInstalledVer As String

            ' A missing property gives Nothing, and VB string comparison treats Nothing as equal
            ' to "", so both absent and empty ALLUSERS mean a per-user install.
            If Context.Parameters.Item("ALLUSERS") = "" Then
                blnAllUser = False
            Else
                blnAllUser = True
            End If

            ' Failures here are swallowed so they cannot stop the install. The roaming folder is
            ' created again after appPath is resolved.
            Try
                If Not IO.Directory.Exists(Environment.GetFolderPath(SpecialFolder.ApplicationData) & "\Melranex") Then

                    IO.Directory.CreateDirectory(Environment.GetFolderPath(SpecialFolder.ApplicationData) & "\Melranex")
                End If

                If Not IO.Directory.Exists(Environment.GetFolderPath(SpecialFolder.CommonApplicationData) & "\Melranex") Then
                    IO.Directory.CreateDirectory(Environment.GetFolderPath(SpecialFolder.CommonApplicationData) & "\Melranex")
                End If
            Catch ex As Exception

            End Try

            ' Precondition: the Server key and its version value must already exist. Otherwise the
            ' later strVersion.Trim calls throw and the outer Catch ends the install action.
            strVersion = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("version")

            ' Three cases: no SYSDSBK key, so all values are seeded; the key exists without an
            ' install version, so the values are seeded and the O-flag is checked; an install
            ' version exists, so it is compared with the new one.
            If Registry.LocalMachine.OpenSubKey("Software\SYSDSBK") Is Nothing Then

                ' Every Encrypt and Decrypt call in this class passes the same passphrase, salt,
                ' hash name and numeric arguments, so Decrypt with those arguments reads back
                ' anything written here.
                Dim enc As String = Encrypt(Format(Today, "MM/dd/yyyy"), "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                ' CreateSubKey opens the key if it already exists, so each SetValue call gets its
                ' own writable handle.
                Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLDATE", enc)

                enc = Encrypt("FALSE", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192) ' If trial key not checked so False
                Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLFLAG", enc)

                enc = Encrypt("0", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("CNT", enc)

                enc = Encrypt(strVersion.Trim, "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLVER", enc)
            Else

                ' Registry value names are case-insensitive, so "installver" finds the INSTALLVER
                ' value written by the other branches.
                If Registry.LocalMachine.OpenSubKey("Software\SYSDSBK\", False).GetValue("installver") Is Nothing Then
                    Dim enc As String = Encrypt(Format(Today, "MM/dd/yyyy"), "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                    Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLDATE", enc)

                    enc = Encrypt("FALSE", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192) ' If trial key not checked so False
                    Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLFLAG", enc)

                    enc = Encrypt("0", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                    Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("CNT", enc)

                    enc = Encrypt(strVersion.Trim, "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                    Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLVER", enc)

                    Dim strOFLAG1 As String

                    ' OFLAG is read and decrypted so that it can be compared with the plain word
                    ' "THREE" below.
                    strOFLAG1 = Registry.LocalMachine.OpenSubKey("Software\SYSDSBK").GetValue("OFLAG")
                    strOFLAG1 = Decrypt(strOFLAG1, "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)

                    ' Unless the decrypted flag is "THREE", Opcnt and OFLAG are overwritten with
                    ' fixed strings that are already in encrypted form and are written without
                    ' calling Encrypt.
                    If strOFLAG1 <> "THREE" Then
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("Opcnt", "eo8Gw3XVF6FT+5c01r380g==")
                        Registry.LocalMachine.OpenSubKey("Software\SYSDSBK", True).SetValue("OFLAG", "iN78Js2Rt1r9tDW4XNzxGg==")
                    End If
                Else
                    ' An install version exists, so it is decrypted and compared with the version
                    ' of the package now being installed.
                    strInstalledVer = Registry.LocalMachine.OpenSubKey("Software\SYSDSBK", False).GetValue("InstallVer")
                    strInstalledVer = Decrypt(strInstalledVer, "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)

                    ' When the versions match after trimming, nothing under SYSDSBK is changed.
                    If strVersion.Trim <> strInstalledVer.Trim Then
                        ' Compares only the first character of each version, as strings. Installed
                        ' "3.2" and new "4.0" give "3" < "4", so the values are reset. Installed
                        ' "4.0" and new "4.5" share "4", so nothing is reset.
                        If strInstalledVer.Substring(0, 1) < strVersion.Substring(0, 1) Then
                            Dim enc As String = Encrypt(Format(Today, "MM/dd/yyyy"), "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                            Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLDATE", enc)

                            enc = Encrypt("FALSE", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192) ' If trial key not checked so False
                            Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLFLAG", enc)

                            enc = Encrypt("0", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                            Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("CNT", enc)

                            enc = Encrypt(strVersion.Trim, "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                            Registry.LocalMachine.CreateSubKey("Software\SYSDSBK").SetValue("INSTALLVER", enc)

                            Dim strOFLAG1 As String

                            strOFLAG1 = Registry.LocalMachine.OpenSubKey("Software\SYSDSBK").GetValue("OFLAG")
                            strOFLAG1 = Decrypt(strOFLAG1, "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)

                            If strOFLAG1 <> "THREE" Then
                                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("Opcnt", "eo8Gw3XVF6FT+5c01r380g==")
                                Registry.LocalMachine.OpenSubKey("Software\SYSDSBK", True).SetValue("OFLAG", "iN78Js2Rt1r9tDW4XNzxGg==")
                            End If
                            ' CShort converts the first character to a number. For example, "3"
                            ' from "3.2" is below 4, so the stored keys are cleared and KEY# is
                            ' set to "0". A non-digit first character throws here and ends the
                            ' install in the outer Catch.
                            If CShort(strInstalledVer.Substring(0, 1)) < 4 Then
                                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("DVSBKEY", "")
                                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("OCRKEY", "")
                                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("KEY#", "0")
                            End If
                        End If
                    End If

                End If
            End If

            ' Reached in all three cases. On a first install the seeding branch writes no OFLAG,
            ' so it is set here to the encrypted word "ONE".
            If Registry.LocalMachine.OpenSubKey("Software\SYSDSBK").GetValue("OFLAG") Is Nothing Then
                Dim enc As String
                enc = Encrypt("ONE", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
                Registry.LocalMachine.OpenSubKey("Software\SYSDSBK", True).SetValue("OFLAG", enc)

            End If
            ' The registry block above builds no paths from appPath, so resolving it here still
            ' comes before every step that needs it.
            Applocation()

            ' Saves the directory for the installer's state. Uninstall does not read it back and
            ' calls Applocation again instead.
            stateSaver.Add("Path", appPath)
            ' CreateDirectory does nothing when the folder already exists, so no existence check
            ' is needed.
            IO.Directory.CreateDirectory(Environment.GetFolderPath(SpecialFolder.ApplicationData) & "\Melranex")

            OCR_Copy()

            ' The command uses the regsvr32.exe inside appPath. Shell waits for each run to
            ' finish, so the silent unregister completes before the register, and ShortCut below
            ' creates its WshShellClass objects after that.
            Try
                strPath = """" & appPath & "regsvr32.exe"" /u /s """ & appPath & "wshom.ocx"""
                Shell(strPath, AppWinStyle.Hide, True)

                strPath = """" & appPath & "regsvr32.exe"" /s """ & appPath & "wshom.ocx"""
                Shell(strPath, AppWinStyle.Hide, True)
            Catch ex As Exception

            End Try


            DeskTopIcon()

            ProgramMenu()

            ' SetRegistryValue writes only missing values, so a reinstall or upgrade keeps the
            ' user's settings. For example, an existing OCRCPU of "50" stays "50" rather than the
            ' default "70".
            SetRegistryValue("DVSBKEY", "")
            SetRegistryValue("DVSBWEBKEY", "")
            SetRegistryValue("KEY#", "0")
            SetRegistryValue("OCRKEY", "")
            SetRegistryValue("Opcnt", "eo8Gw3XVF6FT+5c01r380g==")
            SetRegistryValue("DVSBREG", "")
            ' Unlike the defaults, AppPath and AllUser are overwritten every time, so they always
            ' describe the current install location and scope.
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("AppPath", appPath)
            ' A Boolean passed to SetValue is stored in string form, "True" or "False".
            ' DeleteDesktopProgramFiles compares that string with True through a late-bound
            ' conversion.
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("AllUser", blnAllUser)

            SetRegistryValue("ADEnabled", "False")
            SetRegistryValue("ADDomain", "")
            SetRegistryValue("ADServer", "")
            SetRegistryValue("ADPort", "")
            SetRegistryValue("ADUser", "")
            SetRegistryValue("ADPwd", "")
            SetRegistryValue("SMTPChanged", "True")
            SetRegistryValue("SMTPEMAILTO", "")
            SetRegistryValue("SMTPENABLEDSSL", "")
            SetRegistryValue("SMTPHOST", "")
            SetRegistryValue("SMTPPORTNO", "")
            ' The default password is stored encrypted, so code that reads SMTPPWD must Decrypt it
            ' with the shared argument set.
            SetRegistryValue("SMTPPWD", Encrypt("admin", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192))
            SetRegistryValue("SMTPSENDEREMAIL", "")
            SetRegistryValue("SMTPUSERNAME", "")
            SetRegistryValue("SMTPSENDERNAME", "")
            SetRegistryValue("Skin", "Default Style")
            SetRegistryValue("SP", "")
            SetRegistryValue("BackupLocation", "")
            SetRegistryValue("ContentsIndex", "FALSE")
            SetRegistryValue("EMAILCHECKFREQ", "5")
            SetRegistryValue("ENABLEEMAILALERT", "FALSE")
            SetRegistryValue("FirstRunDB", "True")
            SetRegistryValue("OCRCPU", "70")
            SetRegistryValue("OCREnd", "06:00")
            SetRegistryValue("OCRPDFImports", "TRUE")
            SetRegistryValue("OCRRunMode", "1")
            SetRegistryValue("OCRService", "True")
            SetRegistryValue("OCRStart", "22:00")
            SetRegistryValue("RemPass", "FALSE")
            SetRegistryValue("RestoreLocation", "")
            SetRegistryValue("schBackupFileName", "Melranex Backup")
            SetRegistryValue("schBackupLocation", "")
            SetRegistryValue("SendServiceAlert", "True")
            SetRegistryValue("scheduleBackupLocation", "")
            SetRegistryValue("backupflag", "manual")
            SetRegistryValue("Full_backuplocation", "")
            SetRegistryValue("incrementalCreatedate", "")
            SetRegistryValue("incrementalPathlocation", "")
            SetRegistryValue("lastIncrementalfolderpath", "")
            SetRegistryValue("FileStreamExist", "False")
            SetRegistryValue("DVSBSa", "")
            SetRegistryValue("DBUser", "sa")
            SetRegistryValue("bkWarning", "True")
            SetRegistryValue("bkSets", "-1")
            SetRegistryValue("OCRVerNot", "False")
            SetRegistryValue("RKEY#", "1")
            SetRegistryValue("EKEY#", "1")
            ' This second OCRVerNot call has no effect, because the first call already created the
            ' value.
            SetRegistryValue("OCRVerNot", "False")

            ' Registers dvValid.dll for COM with a type library. /codebase records the DLL's
            ' install path so COM clients can load it from appPath. Shell waits for RegAsm to
            ' finish before EnableIndexEML runs.
            strPath = """" & appPath & "RegAsm.exe"" """ & appPath & "dvValid.dll"" /tlb:""" & appPath & "dvValid.tlb"" /codebase"""
            Shell(strPath, AppWinStyle.Hide, True)
            EnableIndexEML()

        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Sets the PersistentHandler default value of the .eml extension to a fixed CLSID, which
    ''' Windows Search uses to pick a filter for the extension. It writes only when the extension
    ''' key, the handler subkey or its default value is missing or empty, so an existing non-empty
    ''' handler is kept.
    ''' </summary>
    Public Sub EnableIndexEML()
        Try
            If Registry.ClassesRoot.OpenSubKey(".eml") Is Nothing Then
                ' One CreateSubKey call creates both .eml and PersistentHandler when neither
                ' exists.
                Registry.ClassesRoot.CreateSubKey(".eml\PersistentHandler", RegistryKeyPermissionCheck.ReadWriteSubTree).SetValue("", "{5E941D80-BF96-11CD-B579-08002B30BFEB}")
            Else
                If Registry.ClassesRoot.OpenSubKey(".eml\PersistentHandler") Is Nothing Then

                    Registry.ClassesRoot.CreateSubKey(".eml\PersistentHandler", RegistryKeyPermissionCheck.ReadWriteSubTree).SetValue("", "{5E941D80-BF96-11CD-B579-08002B30BFEB}")

                ElseIf String.IsNullOrEmpty(Registry.ClassesRoot.OpenSubKey(".eml\PersistentHandler").GetValue("")) Then
                    ' The subkey exists but its default value is empty or unset, so it is reopened
                    ' writable and filled in.
                    Registry.ClassesRoot.OpenSubKey(".eml\PersistentHandler", True).SetValue("", "{5E941D80-BF96-11CD-B579-08002B30BFEB}")
                End If
            End If
        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Kills every running dvSvrMgr process so its files are not in use while the uninstall removes
    ''' them. Because the Try encloses the whole loop, the first failed Kill stops the loop and the
    ''' remaining processes are left running.
    ''' </summary>
    Public Sub ExitServerManagerEXE()
        Try
            Dim CurrentProcesses() As Process
            Dim pA As Process

            CurrentProcesses = Process.GetProcessesByName("dvSvrMgr")

            For Each pA In CurrentProcesses
                pA.Kill()
                pA.Dispose()
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Order matters: appPath is resolved first, then the manager process is stopped, the services
    ''' are uninstalled, shortcuts and logs are removed, COM registration is undone, database
    ''' sessions are ended, and only then is the user asked what to delete.
    ''' </summary>
    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        Try

            Dim blnDeletedata As Boolean = False
            Dim strBackuppath As String

            Applocation()
            ExitServerManagerEXE()

            ' Each service is removed with InstallUtil /u under the same /name it was installed
            ' with. Shell waits, so the services are removed one at a time.
            strPath = """" & appPath & "InstallUtil.exe"" /u """ & appPath & "dvserver.exe"" /name=MelranexFileServer"

            Shell(strPath, AppWinStyle.Hide, True)

            strPath = """" & appPath & "InstallUtil.exe"" /u """ & appPath & "Bin\dvOCRSB.exe"" /name=MelranexOCRSB"

            Shell(strPath, AppWinStyle.Hide, True)

            strPath = """" & appPath & "InstallUtil.exe"" /u """ & appPath & "dvJbs.exe"" /name=MelranexJobs"

            Shell(strPath, AppWinStyle.Hide, True)

            strPath = """" & appPath & "InstallUtil.exe"" /u """ & appPath & "dvAlerts.exe"" /name=MelranexAlerts"

            Shell(strPath, AppWinStyle.Hide, True)

            ' The email capture service is uninstalled only when the ShowEmailCapture flag is set.
            If ShowEmailCapture = True Then
                strPath = """" & appPath & "InstallUtil.exe"" /u """ & appPath & "dvemlcap.exe"" /name=MelranexEmailCapture"

                Shell(strPath, AppWinStyle.Hide, True)
            End If


            'block for code to delete all programs file and folder 
            DeleteDesktopProgramFiles()
            ' Removes *.log and *.InstallLog files, including any logs that InstallUtil wrote in
            ' the steps above.
            DelProrgramLogsFile()

            Try
                strPath = """" & appPath & "RegAsm.exe"" /u """ & appPath & "dvValid.dll"""
                Shell(strPath, AppWinStyle.Hide, True)
            Catch ex As Exception
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

            ' The registry value is converted implicitly to Boolean. A missing value arrives as
            ' Nothing and becomes False.
            blninstallSQL = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("InstallDBbyUs")
            If blninstallSQL Then
                ' Sessions on the database are ended before the dialog can move the SQL folder
                ' away.
                srvconnection()
            End If

            Try

                ' An invisible owner form, so that frmUninstaller opens in front of the
                ' installer's own window.
                Dim frmOwner As New System.Windows.Forms.Form()

                frmOwner.Size = New Size(1, 1)
                frmOwner.StartPosition = FormStartPosition.CenterScreen
                Dim r As Rectangle = SystemInformation.VirtualScreen

                ' Puts the owner just outside the virtual screen. For example, a virtual screen
                ' ending at x 1920, y 1080 places it at 1930, 1090, and together with zero opacity
                ' it is never seen.
                frmOwner.Location = New System.Drawing.Point(r.Right + 10, r.Bottom + 10)
                frmOwner.ControlBox = False
                frmOwner.ShowInTaskbar = False

                frmOwner.Opacity = 0
                frmOwner.Show()
                frmOwner.Focus()
                frmOwner.BringToFront()
                frmOwner.TopMost = True

                Dim frm As New frmUninstaller()
                frm.TopMost = True
                frm.Activate()
                frm.Focus()
                ' Choices are acted on only when the dialog returns OK. Any other result keeps all
                ' data and settings.
                If frm.ShowDialog(frmOwner) = DialogResult.OK Then

                    frm.Visible = False

                    ' Index 0 keeps data and settings. Index 1 deletes them, and only that branch
                    ' sets blnDeletedata and strBackuppath.
                    If frm.rgUnistall.SelectedIndex = 0 Then
                        'Do not delete data and Settings
                    ElseIf frm.rgUnistall.SelectedIndex = 1 Then
                        blnDeletedata = True
                        Try
                            ' The two scheduled backup tasks are removed. Errors, such as a task
                            ' that was never created, are ignored.
                            Dim task As New ScheduledTasks
                            task.DeleteTask("ZenriMex Full Backup")
                            task.DeleteTask("ZenriMex Incremental Backup")

                        Catch ex As Exception

                        End Try
                        ' The documents folder named by DocsLocation is deleted only when the
                        ' extra checkbox is also ticked.
                        If frm.ceRemoveData.Checked = True Then
                            strPath = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("DocsLocation")
                            If Directory.Exists(strPath) Then
                                DeleteFolder(strPath)
                            End If
                        End If

                        ' PostUninstaller and the SQL folder are moved out of appPath, which is
                        ' about to be deleted, so the launch at the end still finds them.
                        If blninstallSQL Then
                            ' GetTempPath ends with a backslash, so the "\Melranex" appended below
                            ' gives a doubled separator. Windows file APIs accept that.
                            strBackuppath = System.IO.Path.GetTempPath()

                            IO.Directory.CreateDirectory(strBackuppath & "\Melranex")
                            ' The overwrite flag lets a leftover folder from an earlier uninstall
                            ' be replaced.
                            My.Computer.FileSystem.MoveDirectory(appPath & "SQL", strBackuppath & "\Melranex\", True)

                            My.Computer.FileSystem.CopyFile(appPath & "PostUninstaller.exe", strBackuppath & "\Melranex\PostUninstaller.EXE", True)

                        End If
                        'Delete the LAnguege File'
                        If Directory.Exists(Environment.GetFolderPath(SpecialFolder.CommonApplicationData) & "\Melranex") Then

                            ' Removes only the common application data folder. The per-user
                            ' roaming folder created during Install is left in place.
                            Directory.Delete(Environment.GetFolderPath(SpecialFolder.CommonApplicationData) & "\Melranex", True)

                        End If
                        ' Passing False means no error is raised if Server is already gone. After
                        ' this, no Server values remain.
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB", True).DeleteSubKey("Server", False)

                    End If

                End If
                ' Lets pending window messages run before the dialog and its owner are disposed.
                System.Windows.Forms.Application.DoEvents()

                frm.Dispose()
                frmOwner.Dispose()
                ' appPath already ends in a backslash, so the resulting path has a doubled
                ' separator, which Windows accepts. DeleteFolder removes the bin tree recursively.
                DeleteFolder(appPath & "\bin")


            Catch ex As Exception
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

            ' Both flags must be True here, which also guarantees that strBackuppath was set in
            ' the delete branch.
            If blninstallSQL Then
                'if we don't want keep the database

                If blnDeletedata Then
                    ' Started with the argument "S" and not waited for, so it keeps running after
                    ' this uninstall action returns.
                    Process.Start(strBackuppath & "\Melranex\PostUninstaller.EXE", "S")
                End If

            End If

        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Opens the key read-only to test for the value and opens a separate writable handle only to
    ''' add a missing one. Using closes both handles. A missing Server key gives Nothing, and the
    ''' resulting exception is shown only when show_error is set.
    ''' </summary>
    Private Sub SetRegistryValue(ByVal RegName As String, ByVal RegVal As String)

        Try

            Using rk As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server")
                If rk.GetValue(RegName) Is Nothing Then

                    Using wk As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True)
                        wk.SetValue(RegName, RegVal)
                    End Using

                End If
            End Using

        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Copies OCR files according to the LNCULTURE value. "tr-TR" copies one OCR DLL into Bin, and
    ''' any other culture copies the seven-file engine set into Bin\Bin. The shared libraries are
    ''' then copied into Bin, overwriting older copies.
    ''' </summary>
    Sub OCR_Copy()
        Try

            ' A missing LNCULTURE value makes ToString throw, so nothing is copied. The error is
            ' logged through WriteLogServer.
            Dim lANGUAGE As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("LNCULTURE").ToString

            If lANGUAGE = "tr-TR" Then
                File.Copy(appPath & "GdPicture.NET.ocr.tesseract.3.dll", appPath & "Bin\GdPicture.NET.ocr.tesseract.3.dll", True)
            Else
                IO.Directory.CreateDirectory(appPath & "Bin\Bin")
                File.Copy(appPath & "Bin\TOCR1.gar", appPath & "Bin\Bin\TOCR1.gar", True)
                File.Copy(appPath & "Bin\TOCR1.n3s", appPath & "Bin\Bin\TOCR1.n3s", True)
                File.Copy(appPath & "Bin\TOCR1.qnp", appPath & "Bin\Bin\TOCR1.qnp", True)
                File.Copy(appPath & "Bin\TOCR1.teh", appPath & "Bin\Bin\TOCR1.teh", True)
                File.Copy(appPath & "Bin\TOCRR.ini", appPath & "Bin\Bin\TOCRR.ini", True)
                File.Copy(appPath & "Bin\TOCRRdll.dll", appPath & "Bin\Bin\TOCRRdll.dll", True)
                File.Copy(appPath & "Bin\TOCRRService.exe", appPath & "Bin\Bin\TOCRRService.exe", True)
            End If


            ' One missing source file stops all later copies, because they share the single Try.
            File.Copy(appPath & "DBOperation.dll", appPath & "Bin\DBOperation.dll", True)
            File.Copy(appPath & "GdPicture.NET.dll", appPath & "Bin\GdPicture.NET.dll", True)
            File.Copy(appPath & "GdPicture.NET.image.gdimgplug.dll", appPath & "Bin\GdPicture.NET.image.gdimgplug.dll", True)
            File.Copy(appPath & "GdPicture.NET.pdf.dll", appPath & "Bin\GdPicture.NET.pdf.dll", True)
            File.Copy(appPath & "GdPicture.NET.filters.dll", appPath & "Bin\GdPicture.NET.filters.dll", True)
            File.Copy(appPath & "GdPicture.NET.jbig2.encoder.dll", appPath & "Bin\GdPicture.NET.jbig2.encoder.dll", True)
            File.Copy(appPath & "DVcommon.dll", appPath & "Bin\DVcommon.dll", True)
            System.Windows.Forms.Application.DoEvents()


        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub

    'Code to delete the logs file from program folder'
    Public Sub DelProrgramLogsFile()
        ' Each Delete has its own Try, so one locked file does not stop the others. A missing bin
        ' folder is caught by the middle Try and does not prevent the root-folder results.
        Try
            Dim di As New IO.DirectoryInfo(appPath)

            Dim fiArray As IO.FileInfo() = di.GetFiles("*.log")
            Dim fri As IO.FileInfo
            For Each fri In fiArray
                Try
                    System.IO.File.Delete(fri.FullName)
                Catch ex As Exception
                End Try
            Next fri

            fiArray = di.GetFiles("*.InstallLog")
            For Each fri In fiArray
                Try
                    System.IO.File.Delete(fri.FullName)
                Catch ex As Exception
                End Try
            Next fri

            Try
                di = New IO.DirectoryInfo(appPath & "bin")

                fiArray = di.GetFiles("*.log")
                For Each fri In fiArray
                    Try
                        System.IO.File.Delete(fri.FullName)
                    Catch ex As Exception
                    End Try
                Next fri

                fiArray = di.GetFiles("*.InstallLog")

                For Each fri In fiArray
                    Try
                        System.IO.File.Delete(fri.FullName)
                    Catch ex As Exception
                    End Try
                Next fri
            Catch ex As Exception

            End Try

            di = Nothing
        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads the instance, encrypted SA password, database name and user from the Server key, then
    ''' connects through SMO with SQL authentication. KillAllProcesses ends every session on that
    ''' database so its files can be released.
    ''' </summary>
    Private Sub srvconnection()

        Try

            sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).GetValue("SQLInstanceName")
            SApwd = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).GetValue("SAPwd")
            SApwd = Decrypt(SApwd, "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
            DBName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).GetValue("DBName")
            dbUserName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).GetValue("DBUser")

            Dim serverconnection As New Microsoft.SqlServer.Management.Common.ServerConnection(sqlInstanceName, dbUserName, SApwd)
            Dim svr As New Microsoft.SqlServer.Management.Smo.Server(serverconnection)

            Dim db As Microsoft.SqlServer.Management.Smo.Database

            db = svr.Databases.Item(DBName)
            ' The database is looked up by name and sessions are killed only when it is found on
            ' the server.
            If db IsNot Nothing Then
                svr.KillAllProcesses(DBName)
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Deletes depth-first: subfolders first, then the files, then the now-empty folder. Any
    ''' exception stops the work silently and leaves the rest in place.
    ''' </summary>
    Private Sub DeleteFolder(ByVal dirName As String)
        Try
            ' Try to get the directory info.
            Dim dirInfo As New System.IO.DirectoryInfo(dirName)
            ' Get a reference to each subdirectory in turn.
            Dim subdirInfo As System.IO.DirectoryInfo()
            Dim fileInfo As System.IO.FileInfo(), i As Short
            subdirInfo = dirInfo.GetDirectories()
            For i = 0 To subdirInfo.Length - 1
                'Call a recursive delete function as many times as needed
                DeleteFolder(subdirInfo(i).FullName)
            Next

            fileInfo = dirInfo.GetFiles()
            For i = 0 To fileInfo.Length - 1
                ' Clearing attributes lets read-only files be deleted.
                fileInfo(i).Attributes = FileAttributes.Normal ' erase all attributes of the file
                IO.File.Delete(fileInfo(i).FullName)
            Next
            ' The loop will end when the subdirectory has no
            ' files or subfolders.  At this point, jump out of the
            ' recursive loop and delete the empty folder.
            dirInfo.Attributes = FileAttributes.Normal
            ' erase all attributes of the folder
            System.IO.Directory.Delete(dirName)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads AllUser from the registry, because blnAllUser is not set during uninstall. It removes
    ''' the same desktop shortcut and Start-menu folder that DeskTopIcon and ProgramMenu created,
    ''' and the edition flag picks the folder name.
    ''' </summary>
    Public Sub DeleteDesktopProgramFiles()
        Try
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("AllUser") = True Then
                Try
                    Dim sh As New WshShellClass

                    ' The all-users desktop comes from Windows Script Host because the path is not
                    ' taken from Environment here.
                    deskTop = sh.SpecialFolders.Item("AllUsersDesktop").ToString()
                Catch ex As Exception
                End Try
                ShortcutDelete(deskTop & "\Melranex Server Manager.lnk")

                startProgram = GetAllUsersMenuFolder()

                startProgram += "\Programs"

                If blnEnterpriseEdition = True Then
                    Call StartupProgramDelete(startProgram & "\Melranex Enterprise")
                Else
                    Call StartupProgramDelete(startProgram & "\Melranex Small Business")
                End If
            Else
                ShortcutDelete(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Melranex Server Manager.lnk")

                If blnEnterpriseEdition = True Then
                    StartupProgramDelete(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Melranex Enterprise")
                Else
                    StartupProgramDelete(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Melranex Small Business")
                End If
            End If
        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Recursive delete of a Start-menu folder, skipped when the folder is absent.
    ''' </summary>
    Private Sub StartupProgramDelete(ByVal dirName As String)
        Try

            If IO.Directory.Exists(dirName) Then
                Directory.Delete(dirName, True)
            End If

        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The existence check avoids an exception when the shortcut was never created.
    ''' </summary>
    Private Sub ShortcutDelete(ByVal fileName As String)
        Try

            If IO.File.Exists(fileName) Then
                IO.File.Delete(fileName)
            End If
        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the desktop shortcut to dvSvrMgr.exe, on the all-users or per-user desktop according
    ''' to blnAllUser.
    ''' </summary>
    Public Sub DeskTopIcon()
        Try

            If blnAllUser Then
                Try
                    Dim sh As New WshShellClass
                    deskTop = sh.SpecialFolders.Item("AllUsersDesktop").ToString()
                Catch ex As Exception

                End Try

                ShortCut(deskTop & "\Melranex Server Manager.lnk", appPath & "dvSvrMgr.exe")

            Else
                deskTop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

                ShortCut(deskTop & "\Melranex Server Manager.lnk", appPath & "dvSvrMgr.exe")

            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unicode marshalling lets the StringBuilder receive the wide-character path written by the
    ''' API.
    ''' </summary>
    <DllImport("shfolder.dll", CharSet:=CharSet.Unicode)> _
    Private Shared Function SHGetFolderPath(ByVal owner As IntPtr, ByVal folder As Integer, ByVal token As IntPtr, ByVal flags As Integer, ByVal path As StringBuilder) As Integer
    End Function

    Private Shared Function GetAllUsersMenuFolder() As String
        ' 260 characters is the MAX_PATH buffer the API expects for its output.
        Dim result As New StringBuilder(260)

        Const CSIDL_COMMON_STARTMENU As Integer = 22

        ' Null window and token handles with flags 0 request the current path of the common Start
        ' menu.
        Dim hr As Integer = SHGetFolderPath(IntPtr.Zero, CSIDL_COMMON_STARTMENU, IntPtr.Zero, 0, result)
        ' HRESULT 0 means success. Any other result falls back to the current user's Start menu.
        If hr = 0 Then
            Return result.ToString()
        Else
            Return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
        End If
    End Function

    ''' <summary>
    ''' Creates the edition's Start-menu folder if needed, then three shortcuts in it: the server
    ''' manager, the online help link and the web link. The all-users branch uses the common Start
    ''' menu plus "\Programs", and the per-user branch uses the user's Programs folder.
    ''' </summary>
    Public Sub ProgramMenu()
        Try
            If blnAllUser Then
                startProgram = GetAllUsersMenuFolder()

                startProgram += "\Programs"

                If blnEnterpriseEdition Then
                    If IO.Directory.Exists(startProgram & "\Melranex Enterprise") = False Then
                        IO.Directory.CreateDirectory(startProgram & "\Melranex Enterprise")
                    End If
                Else
                    If IO.Directory.Exists(startProgram & "\Melranex Small Business") = False Then
                        IO.Directory.CreateDirectory(startProgram & "\Melranex Small Business")
                    End If

                End If


                If blnEnterpriseEdition Then
                    ShortCut(startProgram & "\Melranex Enterprise\Melranex Server Manager.lnk", appPath & "dvSvrMgr.exe")

                    ' The help shortcut points to a web address instead of a file, so its icon is
                    ' given explicitly from appPath.
                    ShortCut(startProgram & "\Melranex Enterprise\Ent Server Help.lnk", "http://www.vendor-help.example/redir/sb/OnlineHelp-SB.html", appPath & "help.ico")
                    ShortCut(startProgram & "\Melranex Enterprise\Melranex on the Web.lnk", appPath & "Melranex.url", appPath & "favicon.ico")

                Else

                    ShortCut(startProgram & "\Melranex Small Business\Melranex Server Manager.lnk", appPath & "dvSvrMgr.exe")

                    ShortCut(startProgram & "\Melranex Small Business\SB Server Help.lnk", "http://www.vendor-help.example/redir/sb/OnlineHelp-SB.html", appPath & "help.ico")
                    ShortCut(startProgram & "\Melranex Small Business\Melranex on the Web.lnk", appPath & "Melranex.url", appPath & "favicon.ico")
                End If

            Else

                If blnEnterpriseEdition Then
                    If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Melranex Enterprise") = False Then
                        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Melranex Enterprise")
                    End If
                Else
                    If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Melranex Small Business") = False Then
                        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Melranex Small Business")
                    End If
                End If

                ' The folder is set after the directory check because the shortcut paths below are
                ' built from it.
                startProgram = Environment.GetFolderPath(Environment.SpecialFolder.Programs)

                If blnEnterpriseEdition Then
                    ShortCut(startProgram & "\Melranex Enterprise\Melranex Server Manager.lnk", appPath & "dvSvrMgr.exe")

                    ShortCut(startProgram & "\Melranex Enterprise\Ent Server Help.lnk", "http://www.vendor-help.example/redir/sb/OnlineHelp-SB.html", appPath & "help.ico")
                    ShortCut(startProgram & "\Melranex Enterprise\Melranex on the Web.lnk", appPath & "Melranex.url", appPath & "favicon.ico")
                Else

                    ShortCut(startProgram & "\Melranex Small Business\Melranex Server Manager.lnk", appPath & "dvSvrMgr.exe")

                    ShortCut(startProgram & "\Melranex Small Business\SB Server Help.lnk", "http://www.vendor-help.example/redir/sb/OnlineHelp-SB.html", appPath & "help.ico")
                    ShortCut(startProgram & "\Melranex Small Business\Melranex on the Web.lnk", appPath & "Melranex.url", appPath & "favicon.ico")
                End If

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' CreateShortcut returns a shortcut object for destPath whether or not the file exists. Save
    ''' writes it, replacing an older link. Errors such as a missing folder are swallowed, and that
    ''' shortcut is simply not made.
    ''' </summary>
    Private Sub ShortCut(ByVal destPath As String, ByVal targetFile As String, Optional ByVal iconPath As String = Nothing)

        Dim sh As WshShellClass
        Dim shortcut As IWshShortcut

        Try

            sh = New WshShellClass

            shortcut = sh.CreateShortcut(destPath)

            With shortcut
                .TargetPath = targetFile
                ' Every shortcut gets the same description, taken from strDVTitleLongServer.
                .Description = strDVTitleLongServer
                If iconPath IsNot Nothing Then
                    .IconLocation = iconPath
                End If
                .Save()
            End With
        Catch ex As Exception

        Finally
            sh = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Takes this assembly's full path, changes only its letter case with StrConv, which Windows
    ''' path lookup ignores, and keeps the directory plus a trailing backslash. On failure appPath
    ''' keeps its earlier value.
    ''' </summary>
    Sub Applocation()
        Try
            appPath = System.Reflection.Assembly.GetExecutingAssembly().Location
            appPath = StrConv(appPath, vbProperCase)
            appPath = Path.GetDirectoryName(appPath) + "\"
        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
