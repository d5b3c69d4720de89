Imports LogicNP.EZNamespaceExtensions
Imports System.IO
Imports System.Runtime.InteropServices
Imports MelranexBL.MelranexUserSettings

''' <summary>
''' The root of the vault in the shell, the class Explorer creates for the extension. Its children
''' are the cabinets the user may list (LIST right), each a FolderItem whose paths start with its
''' own name and ID. basePath is the user's check-out folder: under it every vault folder has a
''' directory of the same name path, where Open and Save dialogs and the vault application find
''' the files. protocolPrefix starts a parsing name typed for the vault ("ZenriMex:").
''' </summary>
<CLSCompliant(False)> _
<Guid("76698AC5-AC36-413F-8B72-9D8C491C2238")> _
Public Class CabinetItem
    Inherits NSEFolder

    Friend Shared protocolPrefix As String = strDVTitleClient & ":"

    Private Shared strBasePath As String

    ''' <summary>
    ''' The check-out folder of the user's settings (UP_DefaultCheckOutdir), read once after the
    ''' database is connected (%UserProfile% and other variables expanded), with a trailing "\". Without one it is "&lt;profile&gt;\ZenriMex
    ''' Checkout Folder\".
    ''' </summary>
    Friend Shared ReadOnly Property basePath() As String
        Get
            Try
                If strBasePath Is Nothing AndAlso ConnectDatabase() Then
                    Dim strPath As String
                    MelranexBL.mainmodule.ConnectionString = connectionString
                    Using settings As New UserSettings(UserID, UserSettings.UseAt.BL)
                        strPath = CStr(settings.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir, ""))
                    End Using
                    If strPath = "" Then
                        strPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), strDVTitleClient & " Checkout Folder")
                    End If
                    strBasePath = ExpandUserFolder(strPath).TrimEnd("\"c, "/"c) & "\"
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
            Return strBasePath
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Overrides Function GetAttributes(ByVal attributes As NSEItemAttributes) As NSEItemAttributes
        ' A file-system folder (&H70000000) that has subfolders (&H80000000) when asked.
        Dim atr As NSEItemAttributes = CType(&H70000000, NSEItemAttributes)
        If (attributes And CType(&H80000000, NSEItemAttributes)) <> 0 Then
            atr = atr Or CType(&H80000000, NSEItemAttributes)
        End If
        Return atr
    End Function

    ''' <summary>The root is the start of every ID list, so it writes nothing of its own.</summary>
    Public Overrides Sub Serialize(ByVal writer As System.IO.BinaryWriter)
    End Sub

    ''' <summary>
    ''' A cabinet from the record FolderItem.Serialize writes (version 1, type Folder, name, id,
    ''' size, the two dates, icon); the root holds no files.
    ''' </summary>
    Public Overrides Function DeserializeChild(ByVal reader As System.IO.BinaryReader) As NSEItem
        If reader.ReadByte() <> 1 Then
            Return Nothing
        End If
        If CType(reader.ReadByte(), ItemType) <> ItemType.Folder Then
            Return Nothing
        End If
        Dim name As String = reader.ReadString()
        Dim id As String = reader.ReadString()
        Dim Filesize As String = reader.ReadString()
        Dim createdDate As Date = CType(reader.ReadString(), Date)
        Dim modifiedDate As Date = CType(reader.ReadString(), Date)
        Return New FolderItem(name, id, Filesize, createdDate, modifiedDate, reader.ReadInt32())
    End Function

    Public Overrides Function ToString() As String
        Return GetDisplayName()
    End Function

    Public Overrides Function GetDisplayName() As String
        Return strDVTitleClient
    End Function

    Public Overrides Function GetDisplayNameEx(ByVal flags As DisplayNameFlags) As String
        If Not (flags And DisplayNameFlags.ForEditing) = DisplayNameFlags.ForEditing AndAlso (flags And DisplayNameFlags.ForceFileSystem) = DisplayNameFlags.ForceFileSystem Then
            Return basePath
        End If
        Return GetDisplayName()
    End Function

    Public Overrides Sub GetIconFileAndIndex(ByVal e As GetIconFileAndIndexEventArgs)
        e.IconExtractMode = CType(5, IconExtractMode)
        e.IconFile = "DVNamespaceExtension.AppIcon.ico"
    End Sub

    ''' <summary>
    ''' The cabinets (FILLFOLDERFILES of "DV") the user may list. The rights rows of the listing
    ''' replace the cached ones, which FolderItem's listings then update.
    ''' </summary>
    Public Overrides Function GetChildren(ByVal e As GetChildrenEventArgs) As System.Collections.IEnumerable
        If Not CheckMelranexRunning() Then Throw New Exception
        If Not ConnectDatabase() Then Throw New Exception
        Dim cabinets As New ArrayList
        Try
            If (CInt(e.ChildrenType) And 32) = 0 Then
                Return cabinets
            End If
            Dim ds As DataSet = FillFileFolders("DV")
            Dim dtSeMaster As DataTable = ds.Tables(1)
            dtSeMaster.TableName = "SECURITY"
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
            ElseIf dsSecurityRight.Tables.Count > 0 Then
                dsSecurityRight.Tables(0).Clear()
            End If
            dsSecurityRight.Merge(dtSeMaster)

            For Each row As DataRow In ds.Tables(0).Rows
                If Not CStr(row("FFID")).StartsWith("FD") Then
                    Continue For
                End If
                ' A cabinet without a security id is checked by its own id.
                If Not FileFolderRight(row("SEID").ToString, row("OWNERID").ToString, RIGHT.LIST, CStr(row("FFID")), dtSeMaster.Select("SECURITYID='" & row("SEID").ToString & "'")) Then
                    Continue For
                End If
                Dim fsize As String = IIf(IsDBNull(row("FSIZE")), 0, row("FSIZE"))
                Dim crDt As Date = IIf(IsDBNull(row("CRDATE")), Nothing, row("CRDATE"))
                Dim mdDt As Date = IIf(IsDBNull(row("MDDATE")), Nothing, row("MDDATE"))
                ' Without an icon of its own a cabinet shows the cabinet icon (2).
                Dim icon As Integer = IIf(IsDBNull(row("ICONID")), 2, row("ICONID"))
                cabinets.Add(New FolderItem(CStr(row("FNAME")), CStr(row("FFID")), fsize, crDt, mdDt, icon))
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            Dowait = False
        End Try
        Return cabinets
    End Function

    Public Overrides Function GetCustomView() As NSEShellView
        If Not CheckMelranexRunning() Then Throw New Exception
        Try
            Dim view As New FolderView
            view.cabinet = Me
            view.IsCabinet = True
            view.DialogType = Me.HostType
            ' Save dialogs hide the right panel.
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
        Return Nothing
    End Function

End Class
