Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' The vault picker: the cabinets and folders of the vault (FOLDERSTRUCTURE) as a tree under the
''' vault's root node and, in the modes that pick documents, their files (CONTAINER), a file name
''' box where a name is asked, New cabinet / New folder (raising NewCabinetFolder for the host to
''' make it), OK and Cancel. On OK each chosen item's id path and name path (procedure GETPATH)
''' stand in arrIDPath ("\" & ids joined by "\"; "DV" for the root) and arrNamePath (the root
''' node's name, "\", the names), the file's name or the typed one in strFileName, and the item's
''' owner and security id in OwnerID/SecurityID.
''' Modes: ADDINSVIEW (a document of the Office types the filter names, to check out or view),
''' ADDINS_O (a folder and name to file an Outlook item under, or documents of the filter's
''' types to attach), TASK and RELATION (documents, several may be ticked), ONLYFILES (one
''' document), SCAN (a folder to file into), ADDINS and PDF (a folder and a file name), SEARCH and
''' QSEARCH (a folder or the whole vault to look in).
''' </summary>
Public Class frmOpenvault
    Inherits System.Windows.Forms.Form

    ''' <summary>Who opens the picker: the server manager sees the vault as an administrator.</summary>
    Public Enum OpenVaultCallFrom
        None = 0
        Server = 1
    End Enum

    Public arrIDPath As New ArrayList
    Public arrNamePath As New ArrayList
    Public strFileName As String = ""
    Public OwnerID As String = ""
    Public SecurityID As String = ""
    ''' <summary>The id of the folder to select at first (a path's last id counts); else the root.</summary>
    Public DefaultLocation As String = ""
    ''' <summary>Documents are shown and may be chosen whatever the mode.</summary>
    Public blnfile As Boolean = False

    ''' <summary>blnIsFolder: a folder under strpath (the chosen folder's id path) is asked for; else a cabinet.</summary>
    Public Event NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String)

    Friend WithEvents tvVault As New TreeView
    Friend WithEvents txtFileName As New TextBox
    Public WithEvents btnOk As New Button
    Friend WithEvents btnCancel As New Button
    Friend WithEvents btnNewCabinet As New Button
    Friend WithEvents btnNewFolder As New Button

    Private ReadOnly strMode As String = ""
    Private ReadOnly blnMultiFile As Boolean
    Private ReadOnly strFilter As String = ""
    Private ReadOnly callFrom As OpenVaultCallFrom
    Private ReadOnly strRootName As String = DVCommon.ModMain.openVaultMainNodeName
    Private ReadOnly rowsById As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>A picker for the host to set up (mode SCAN: a folder) before it shows it.</summary>
    Public Sub New()
        Me.New(DVCommon.ModMain.strUserId, "SCAN", "", False, "*.*")
    End Sub

    ''' <summary>
    ''' userId: who picks; mode: what the caller picks for (see the class); fileName: the name
    ''' offered; blnMulti: several files are saved by their own names, so no name is asked;
    ''' filter: the document types shown ("*.xlsx, *.xls"); vault: the root's id; blnFolderOnly:
    ''' only a folder is picked; from: who opens it.
    ''' </summary>
    Public Sub New(ByVal userId As String, ByVal mode As String, ByVal fileName As String, ByVal blnMulti As Boolean,
                   ByVal filter As String, Optional ByVal vault As String = "DV", Optional ByVal blnFolderOnly As Boolean = False,
                   Optional ByVal from As OpenVaultCallFrom = OpenVaultCallFrom.None)
        strMode = If(mode, "").ToUpperInvariant()
        blnMultiFile = blnMulti OrElse blnFolderOnly
        strFilter = If(filter, "")
        callFrom = from
        modOpenvault.strUserId = userId
        modOpenvault.blnIsAdmin = (from = OpenVaultCallFrom.Server)
        Text = Message("OVTitle") & " " & strRootName
        ClientSize = New Size(420, 390)
        StartPosition = FormStartPosition.CenterScreen
        tvVault.SetBounds(8, 8, 404, 270)
        tvVault.HideSelection = False
        tvVault.CheckBoxes = (strMode = "TASK" OrElse strMode = "RELATION")
        Dim lbl As New Label
        lbl.Text = Message("OVFileName")
        lbl.SetBounds(8, 290, 70, 20)
        txtFileName.SetBounds(80, 288, 332, 20)
        txtFileName.Text = fileName
        txtFileName.Enabled = AsksName() AndAlso Not blnMultiFile
        btnNewCabinet.Text = Message("OVNewCabinet")
        btnNewCabinet.SetBounds(8, 320, 100, 26)
        btnNewFolder.Text = Message("OVNewFolder")
        btnNewFolder.SetBounds(114, 320, 100, 26)
        btnOk.Text = "OK"
        btnOk.SetBounds(256, 354, 75, 26)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(337, 354, 75, 26)
        btnCancel.DialogResult = DialogResult.Cancel
        AcceptButton = btnOk
        CancelButton = btnCancel
        Controls.AddRange(New Control() {tvVault, lbl, txtFileName, btnNewCabinet, btnNewFolder, btnOk, btnCancel})
    End Sub

    ''' <summary>Documents are in the tree: the modes that pick them, or blnfile; never when only a folder is picked.</summary>
    Private Function ShowsFiles() As Boolean
        If blnfile Then Return True
        Select Case strMode
            Case "ADDINSVIEW", "ADDINS_O", "TASK", "RELATION", "ONLYFILES"
                Return Not blnMultiFile
        End Select
        Return False
    End Function

    ''' <summary>Only a document may be chosen.</summary>
    Private Function NeedsFile() As Boolean
        Select Case strMode
            Case "ADDINSVIEW", "TASK", "ONLYFILES"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>A name is asked for what the caller saves under the chosen folder.</summary>
    Private Function AsksName() As Boolean
        Select Case strMode
            Case "ADDINS", "ADDINS_O", "PDF"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>The whole vault (the root node) may be chosen.</summary>
    Private Function RootAllowed() As Boolean
        Return strMode = "SEARCH" OrElse strMode = "QSEARCH"
    End Function

    ''' <summary>A document's name fits the filter ("*.xlsx, *.xls"); every document when the mode does not filter.</summary>
    Private Function FitsFilter(ByVal name As String) As Boolean
        If strMode <> "ADDINSVIEW" AndAlso strMode <> "ADDINS_O" Then Return True
        Dim patterns = strFilter.Split(","c, ";"c).Select(Function(p) p.Trim()).Where(Function(p) p <> "").ToList()
        If patterns.Count = 0 OrElse patterns.Contains("*.*") Then Return True
        Return patterns.Any(Function(p) name.ToLowerInvariant() Like p.ToLowerInvariant())
    End Function

    ''' <summary>The database the host opened (DVCommon.ModMain.objDB); else Firebird on the server the user's settings name.</summary>
    Private Function OpenDatabase() As DBOperation.clsDBOperation
        If DVCommon.ModMain.objDB IsNot Nothing AndAlso DVCommon.ModMain.objDB.blnConOpen Then Return DVCommon.ModMain.objDB
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False)
        Return New DBOperation.clsDBOperation("Server=" & CStr(key.GetValue("Server")) & ";Database=ZenriMex;User=SYSDBA;Password=" & DVCommon.ModMain.DecryptString(CStr(key.GetValue("DBpwd"))))
    End Function

    ''' <summary>modOpenvault's database is open while the picker is shown.</summary>
    Private Sub EnsureDatabase()
        If modOpenvault.objDB IsNot Nothing Then Return
        Try
            modOpenvault.objDB = OpenDatabase()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub frmOpenvault_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        EnsureDatabase()
        FillTree()
        SelectLocation(DefaultLocation)
    End Sub

    Private Sub frmOpenvault_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If modOpenvault.objDB IsNot Nothing AndAlso modOpenvault.objDB IsNot DVCommon.ModMain.objDB Then modOpenvault.objDB.Dispose()
        modOpenvault.objDB = Nothing
    End Sub

    ''' <summary>Cabinets under the root node, each with its folders and then (where shown) its documents, in name order; deleted ones left out.</summary>
    Private Sub FillTree()
        EnsureDatabase()
        tvVault.Nodes.Clear()
        rowsById.Clear()
        Dim root As TreeNode = tvVault.Nodes.Add(strRootName)
        root.Tag = "DV"
        Try
            Dim dt As DataTable = modOpenvault.objDB.cmdDataTable("SELECT FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERDELETEFLAG = 'N' ORDER BY FOLDERNAME")
            Dim files As DataTable = Nothing
            If ShowsFiles() Then
                files = modOpenvault.objDB.cmdDataTable("SELECT FILEID, FILENAME, FOLDERID, OWNERID, SECURITYID FROM CONTAINER WHERE FILEDELETEFLAG <> 'Y' ORDER BY FILENAME")
            End If
            AddChildren(root, dt, files, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        root.Expand()
    End Sub

    Private Sub AddChildren(ByVal parent As TreeNode, ByVal dt As DataTable, ByVal files As DataTable, ByVal headerId As String)
        For Each row As DataRow In dt.Rows
            Dim header As String = If(IsDBNull(row("FOLDERHEADER")), Nothing, CStr(row("FOLDERHEADER")).Trim())
            If header = headerId OrElse (headerId Is Nothing AndAlso header = "") Then
                Dim node As TreeNode = parent.Nodes.Add(CStr(row("FOLDERNAME")))
                node.Tag = CStr(row("FOLDERID")).Trim()
                rowsById(CStr(node.Tag)) = row
                AddChildren(node, dt, files, CStr(node.Tag))
            End If
        Next
        If files Is Nothing OrElse headerId Is Nothing Then Return
        For Each row As DataRow In files.Rows
            If Not IsDBNull(row("FOLDERID")) AndAlso CStr(row("FOLDERID")).Trim() = headerId AndAlso FitsFilter(CStr(row("FILENAME"))) Then
                Dim node As TreeNode = parent.Nodes.Add(CStr(row("FILENAME")))
                node.Tag = CStr(row("FILEID")).Trim()
                rowsById(CStr(node.Tag)) = row
            End If
        Next
    End Sub

    ''' <summary>Selects (and shows) the node of the id, or of a path's last id; the root when there is none.</summary>
    Private Sub SelectLocation(ByVal location As String)
        Dim id As String = If(location, "").Trim().TrimEnd("\"c)
        If id.Contains("\") Then id = id.Substring(id.LastIndexOf("\") + 1)
        Dim found As TreeNode = If(id = "", Nothing, FindNode(tvVault.Nodes, id))
        tvVault.SelectedNode = If(found, If(tvVault.Nodes.Count > 0, tvVault.Nodes(0), Nothing))
        If tvVault.SelectedNode IsNot Nothing Then tvVault.SelectedNode.EnsureVisible()
    End Sub

    Private Function FindNode(ByVal nodes As TreeNodeCollection, ByVal id As String) As TreeNode
        For Each node As TreeNode In nodes
            If String.Equals(CStr(node.Tag), id, StringComparison.OrdinalIgnoreCase) Then Return node
            Dim child As TreeNode = FindNode(node.Nodes, id)
            If child IsNot Nothing Then Return child
        Next
        Return Nothing
    End Function

    Private Shared Function IsFile(ByVal node As TreeNode) As Boolean
        Return CStr(node.Tag).StartsWith("FL", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>The ticked documents, or else the selected node.</summary>
    Private Function ChosenNodes() As List(Of TreeNode)
        Dim chosen As New List(Of TreeNode)
        If tvVault.CheckBoxes Then CollectChecked(tvVault.Nodes, chosen)
        If chosen.Count = 0 AndAlso tvVault.SelectedNode IsNot Nothing Then chosen.Add(tvVault.SelectedNode)
        Return chosen
    End Function

    Private Sub CollectChecked(ByVal nodes As TreeNodeCollection, ByVal chosen As List(Of TreeNode))
        For Each node As TreeNode In nodes
            If node.Checked AndAlso node.Tag IsNot Nothing AndAlso IsFile(node) Then chosen.Add(node)
            CollectChecked(node.Nodes, chosen)
        Next
    End Sub

    ''' <summary>GETPATH of the id as "idpath>namepath"; Nothing when the vault cannot say.</summary>
    Private Function PathOf(ByVal id As String) As String
        EnsureDatabase()
        Dim strPath As String = modOpenvault.GetPath(id)
        If strPath Is Nothing OrElse strPath = "False>False" OrElse Not strPath.Contains(">") Then Return Nothing
        Return strPath
    End Function

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Dim chosen As List(Of TreeNode) = ChosenNodes()
        If chosen.Count = 0 OrElse chosen(0).Tag Is Nothing OrElse (CStr(chosen(0).Tag) = "DV" AndAlso Not RootAllowed()) Then
            MessageBox.Show(Message(If(NeedsFile(), "OVSelectFile", "OVSelectFolder")), strRootName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If NeedsFile() AndAlso Not chosen.All(Function(n) IsFile(n)) Then
            MessageBox.Show(Message("OVSelectFile"), strRootName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If AsksName() AndAlso Not blnMultiFile AndAlso Not IsFile(chosen(0)) AndAlso txtFileName.Text.Trim() = "" Then
            MessageBox.Show(Message("OVEnterName"), strRootName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim ids As New ArrayList
        Dim names As New ArrayList
        For Each node As TreeNode In chosen
            If CStr(node.Tag) = "DV" Then
                ids.Add("DV")
                names.Add(strRootName)
                Continue For
            End If
            Dim strPath As String
            Try
                strPath = PathOf(CStr(node.Tag))
            Catch ex As Exception
                WriteLog(ex.ToString)
                strPath = Nothing
            End Try
            If strPath Is Nothing Then
                MessageBox.Show(Message("OVNoVault"), strRootName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ids.Add("\" & strPath.Split(">"c)(0))
            names.Add(strRootName & "\" & strPath.Split(">"c)(1))
        Next
        arrIDPath.Clear()
        arrNamePath.Clear()
        arrIDPath.AddRange(ids)
        arrNamePath.AddRange(names)
        Dim row As DataRow = Nothing
        rowsById.TryGetValue(CStr(chosen(0).Tag), row)
        OwnerID = If(row Is Nothing OrElse IsDBNull(row("OWNERID")), "", CStr(row("OWNERID")).Trim())
        SecurityID = If(row Is Nothing OrElse IsDBNull(row("SECURITYID")), "", CStr(row("SECURITYID")).Trim())
        strFileName = If(IsFile(chosen(0)), chosen(0).Text, txtFileName.Text.Trim())
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>A new cabinet is asked of the host; the tree is read again afterwards.</summary>
    Private Sub btnNewCabinet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewCabinet.Click
        RaiseEvent NewCabinetFolder(False, "DV")
        FillTree()
    End Sub

    ''' <summary>A new folder under the chosen cabinet or folder (its id path) is asked of the host; the tree is read again afterwards.</summary>
    Private Sub btnNewFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewFolder.Click
        Dim node As TreeNode = tvVault.SelectedNode
        If node Is Nothing OrElse CStr(node.Tag) = "DV" OrElse IsFile(node) Then
            MessageBox.Show(Message("OVSelectFolder"), strRootName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim strPath As String = PathOf(CStr(node.Tag))
        If strPath Is Nothing Then Exit Sub
        Dim id As String = CStr(node.Tag)
        RaiseEvent NewCabinetFolder(True, strPath.Split(">"c)(0))
        FillTree()
        SelectLocation(id)
    End Sub
End Class
