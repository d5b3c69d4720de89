Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' The vault picker: the cabinets and folders of the vault as a tree (from FOLDERSTRUCTURE), a
''' file name box, OK and Cancel. On OK the chosen folder's id path and name path (procedure
''' GETPATH; the name path under the vault's root node) stand in arrIDPath/arrNamePath and the
''' typed name in strFileName. Only the constructor the COM add-in calls is here so far; the other
''' callers' constructors and modes come with the rest of this part.
''' </summary>
Public Class frmOpenvault
    Inherits System.Windows.Forms.Form

    Public arrIDPath As New ArrayList
    Public arrNamePath As New ArrayList
    Public strFileName As String = ""

    Friend WithEvents tvVault As New TreeView
    Friend WithEvents txtFileName As New TextBox
    Friend WithEvents btnOk As New Button
    Friend WithEvents btnCancel As New Button

    Private ReadOnly strMode As String
    Private ReadOnly blnMultiFile As Boolean
    Private ReadOnly strRootName As String = "ZenriMex"

    ''' <summary>
    ''' userId: who picks; mode: what the caller picks for (ADDINS, ADDINS_O, SCAN ...); fileName:
    ''' the name offered; blnMulti: several files are saved by their own names, so no name is asked.
    ''' </summary>
    Public Sub New(ByVal userId As String, ByVal mode As String, ByVal fileName As String, ByVal blnMulti As Boolean,
                   ByVal filter As String, ByVal vault As String, ByVal blnFolderOnly As Boolean)
        strMode = mode
        blnMultiFile = blnMulti OrElse blnFolderOnly
        Text = "Select a location in " & strRootName
        ClientSize = New Size(420, 360)
        StartPosition = FormStartPosition.CenterScreen
        tvVault.SetBounds(8, 8, 404, 270)
        tvVault.HideSelection = False
        Dim lbl As New Label
        lbl.Text = "File name:"
        lbl.SetBounds(8, 290, 70, 20)
        txtFileName.SetBounds(80, 288, 332, 20)
        txtFileName.Text = fileName
        txtFileName.Enabled = Not blnMultiFile
        btnOk.Text = "OK"
        btnOk.SetBounds(256, 324, 75, 26)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(337, 324, 75, 26)
        btnCancel.DialogResult = DialogResult.Cancel
        AcceptButton = btnOk
        CancelButton = btnCancel
        Controls.AddRange(New Control() {tvVault, lbl, txtFileName, btnOk, btnCancel})
        FillTree()
    End Sub

    ''' <summary>The vault's database: Firebird on the server the user's settings name.</summary>
    Private Function OpenDatabase() As DBOperation.clsDBOperation
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False)
        Return New DBOperation.clsDBOperation("Server=" & CStr(key.GetValue("Server")) & ";Database=ZenriMex;User=SYSDBA;Password=" & DVCommon.ModMain.DecryptString(CStr(key.GetValue("DBpwd"))))
    End Function

    ''' <summary>Cabinets under the root node, each with its folders, in name order; deleted ones left out.</summary>
    Private Sub FillTree()
        Dim root As TreeNode = tvVault.Nodes.Add(strRootName)
        Try
            Using db As DBOperation.clsDBOperation = OpenDatabase()
                Dim dt As DataTable = db.cmdDataTable("SELECT FOLDERID, FOLDERNAME, FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERDELETEFLAG = 'N' ORDER BY FOLDERNAME")
                AddChildren(root, dt, Nothing)
            End Using
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
        End Try
        root.Expand()
    End Sub

    Private Sub AddChildren(ByVal parent As TreeNode, ByVal dt As DataTable, ByVal headerId As String)
        For Each row As DataRow In dt.Rows
            Dim header As String = If(IsDBNull(row("FOLDERHEADER")), Nothing, CStr(row("FOLDERHEADER")).Trim())
            If header = headerId OrElse (headerId Is Nothing AndAlso header = "") Then
                Dim node As TreeNode = parent.Nodes.Add(CStr(row("FOLDERNAME")))
                node.Tag = CStr(row("FOLDERID")).Trim()
                AddChildren(node, dt, CStr(node.Tag))
            End If
        Next
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Dim node As TreeNode = tvVault.SelectedNode
        If node Is Nothing OrElse node.Tag Is Nothing Then
            MessageBox.Show("Select a cabinet or folder.", strRootName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Not blnMultiFile AndAlso txtFileName.Text.Trim() = "" Then
            MessageBox.Show("Enter a file name.", strRootName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim strPath As String = "False>False"
        Try
            Using db As DBOperation.clsDBOperation = OpenDatabase()
                Dim arrParam As New ArrayList
                Dim arrValue As New ArrayList
                arrParam.Add("FID")
                arrValue.Add(CStr(node.Tag))
                arrParam.Add("STATE")
                arrValue.Add("N")
                Dim reader As IDataReader = db.storeProcedureReader("GETPATH", arrParam, arrValue)
                If reader.Read() AndAlso Not IsDBNull(reader(0)) Then strPath = CStr(reader(0))
                reader.Close()
            End Using
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            MessageBox.Show("The vault could not be reached.", strRootName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        arrIDPath.Clear()
        arrNamePath.Clear()
        arrIDPath.Add(strPath.Split(">"c)(0))
        arrNamePath.Add(strRootName & "\" & strPath.Split(">"c)(1))
        strFileName = txtFileName.Text.Trim()
        DialogResult = DialogResult.OK
    End Sub
End Class
