Imports LogicNP.EZNamespaceExtensions
Imports System.IO

''' <summary>
''' A vault file shown in the shell, listed by its folder from the database. Its file-system path
''' is the folder's path under CabinetItem.basePath, where the vault application puts the copy an
''' Open dialog opens and where a Save dialog's file is written.
''' </summary>
<CLSCompliant(False)> _
Public Class FileItem
    Inherits NSEItem

    Friend FileFolderName As String

    Friend FileFolderID As String

    Friend DateCreated As Date

    Friend DateModified As Date

    Friend Filesize As String

    Friend Notes As String
    Friend FDesc As String
    Friend section As String

    Friend IsChecout As String

    Friend Sub New(ByVal Parent As FolderItem, ByVal name As String, ByVal id As String, ByVal Filesize As String, ByVal crDt As Date, ByVal mdDt As Date, ByVal Notes As String, ByVal section As String, ByVal desc As String, ByVal IsChecout As String)
        ParentFolder = Parent
        FileFolderName = name
        FileFolderID = id
        DateCreated = crDt
        DateModified = mdDt
        Me.Filesize = Filesize
        Me.Notes = Notes
        Me.section = section
        Me.FDesc = desc
        Me.IsChecout = IsChecout
    End Sub

    Public Overrides Function GetAttributes(ByVal attributes As NSEItemAttributes) As NSEItemAttributes
        ' A file-system item (&H40000000) that can be copied, moved, linked and deleted.
        Return CType(&H40000000, NSEItemAttributes) Or CType(1, NSEItemAttributes) Or CType(2, NSEItemAttributes) Or CType(4, NSEItemAttributes) Or CType(32, NSEItemAttributes)
    End Function

    ''' <summary>
    ''' The record FolderItem.DeserializeChild reads: version 1, type File, name, id, size, the two
    ''' dates as text, then notes, section, description and checkout flag (no icon).
    ''' </summary>
    Public Overrides Sub Serialize(ByVal writer As System.IO.BinaryWriter)
        writer.Write(CByte(1))
        writer.Write(CByte(ItemType.File))
        writer.Write(FileFolderName)
        writer.Write(FileFolderID)
        writer.Write(Filesize)
        writer.Write(CStr(DateCreated))
        writer.Write(CStr(DateModified))
        writer.Write(Notes)
        writer.Write(section)
        writer.Write(FDesc)
        writer.Write(IsChecout)
    End Sub

    Public Overrides Function ToString() As String
        Return Me.FileFolderName
    End Function

    Public Overrides Function GetDisplayName() As String
        Return Me.FileFolderName
    End Function

    Public Overrides Function GetDisplayNameEx(ByVal flags As DisplayNameFlags) As String
        Try
            If Not (flags And DisplayNameFlags.ForEditing) = DisplayNameFlags.ForEditing AndAlso (flags And DisplayNameFlags.ForceFileSystem) = DisplayNameFlags.ForceFileSystem Then
                ' The path an application opens or saves: the folder's directory under basePath.
                Return CType(ParentFolder, FolderItem).GetDisplayNameEx(flags) & "\" & Me.FileFolderName
            End If
            Return Me.GetDisplayName()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            Return Me.GetDisplayName()
        End Try
    End Function

    Public Overrides Function GetInfoTip() As String
        Return Me.FileFolderName & vbLf & "Desc: " & Me.FDesc
    End Function

    Public Overrides Function CompareTo(ByVal otherItem As NSEItem, ByVal column As ShellColumn) As Integer
        ' Files sort after folders; among files only column 0 (the name) is compared.
        If TypeOf otherItem Is FolderItem Then
            Return 1
        End If
        If column.Index = 0 Then
            Return Me.FileFolderName.CompareTo(CType(otherItem, FileItem).FileFolderName)
        End If
        Return 0
    End Function

End Class
