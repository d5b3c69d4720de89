Imports DevExpress.XtraEditors

''' <summary>
''' Asks what to do when a document or folder of the same name is already where one goes (a paste,
''' an import, an export to a folder): replace it or make the incoming one a new version of it
''' (with a note), for this item or all, skip this one or all, keep both, or stop. The answer is
''' left where the callers read it: strDupMsg (exports) and clsFile's strDupFileMsg or
''' strDupFolderMsg ("Yes", "Yes All", "No", "No All", "Cancel"), blnCreateVersion and
''' strVersionNote, clsFile.blnKeepBoth.
''' </summary>
Public Class frmOverwrite
    Inherits XtraForm

    Friend WithEvents lblMessage As New LabelControl
    Friend WithEvents lblExisting As New LabelControl
    Friend WithEvents lblIncoming As New LabelControl
    Friend WithEvents rbtnVersion As New RadioGroup
    Friend WithEvents txtVersionNote As New MemoEdit
    Friend WithEvents cmdYes As New SimpleButton
    Friend WithEvents cmdYesAll As New SimpleButton
    Friend WithEvents cmdNo As New SimpleButton
    Friend WithEvents cmdNoAll As New SimpleButton
    Friend WithEvents cmdKeepBoth As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton
    Private ReadOnly blnFolder As Boolean

    ''' <summary>
    ''' strID: the document or folder already there ("-1" for a local file, then strLocalPath);
    ''' intFileFolder 0 a document, 1 a folder; intMode 1 offers a new version, 0 only replacing;
    ''' dblSize and objDate describe the incoming one.
    ''' </summary>
    Public Sub New(ByVal strID As String, Optional ByVal intFileFolder As Integer = 0, Optional ByVal intMode As Integer = 1, Optional ByVal dblSize As Double = 0, Optional ByVal objDate As Object = "", Optional ByVal strLocalPath As String = "")
        blnFolder = intFileFolder = 1
        Text = strDVTitleClient
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(520, 300)
        Dim strName As String = strLocalPath
        Dim strExisting As String = ""
        If strID <> "-1" AndAlso strID <> "" Then
            Dim strId10 As String = IO.Path.GetFileName(strID.Trim)
            Dim dt As DataTable
            If strId10.StartsWith("FD") Then
                dt = DbTable("SELECT FOLDERNAME AS NAME, CAST(0 AS BIGINT) AS FSIZE, FOLDERMODIFIEDDATE AS MODIFIED FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0", strId10)
            Else
                dt = DbTable("SELECT FILENAME AS NAME, FILESIZE AS FSIZE, FILEMODIFIEDDATE AS MODIFIED FROM CONTAINER WHERE FILEID=@P0", strId10)
            End If
            If dt.Rows.Count > 0 Then
                strName = CStr(dt.Rows(0)("NAME"))
                strExisting = Describe(dt.Rows(0)("FSIZE"), dt.Rows(0)("MODIFIED"))
            End If
        ElseIf strLocalPath <> "" AndAlso IO.File.Exists(strLocalPath) Then
            Dim fi As New IO.FileInfo(strLocalPath)
            strName = fi.Name
            strExisting = Describe(fi.Length, fi.LastWriteTime)
        End If
        lblMessage.Text = String.Format(If(blnFolder, "A folder named ""{0}"" is already there. Put this one's contents into it?", "A document named ""{0}"" is already there. Replace it?"), strName)
        lblMessage.SetBounds(12, 12, 496, 32)
        lblMessage.AutoSizeMode = LabelAutoSizeMode.None
        lblExisting.Text = "There now: " & strExisting
        lblExisting.SetBounds(12, 50, 496, 16)
        lblIncoming.Text = "Coming in: " & Describe(If(blnFolder, Nothing, CObj(dblSize)), objDate)
        lblIncoming.SetBounds(12, 70, 496, 16)
        rbtnVersion.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Add it as a new version"))
        rbtnVersion.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Replace it"))
        rbtnVersion.SelectedIndex = If(intMode = 1, 0, 1)
        rbtnVersion.SetBounds(12, 96, 496, 50)
        rbtnVersion.Visible = intMode = 1 AndAlso Not blnFolder
        txtVersionNote.SetBounds(12, 152, 496, 60)
        txtVersionNote.Visible = rbtnVersion.Visible
        Dim x As Integer = 12
        For Each btn As SimpleButton In New SimpleButton() {cmdYes, cmdYesAll, cmdNo, cmdNoAll, cmdKeepBoth, cmdCancel}
            btn.SetBounds(x, 260, 78, 26)
            x += 83
        Next
        cmdYes.Text = "&Yes"
        cmdYesAll.Text = "Yes to &All"
        cmdNo.Text = "&No"
        cmdNoAll.Text = "N&o to All"
        cmdKeepBoth.Text = "&Keep both"
        cmdCancel.Text = "Cancel"
        cmdKeepBoth.Visible = Not blnFolder AndAlso strID <> "-1"
        Controls.AddRange(New Control() {lblMessage, lblExisting, lblIncoming, rbtnVersion, txtVersionNote, cmdYes, cmdYesAll, cmdNo, cmdNoAll, cmdKeepBoth, cmdCancel})
        CancelButton = cmdCancel
        AcceptButton = cmdYes
    End Sub

    Private Shared Function Describe(ByVal objSize As Object, ByVal objDate As Object) As String
        Dim parts As New List(Of String)
        If objSize IsNot Nothing AndAlso Not IsDBNull(objSize) AndAlso IsNumeric(objSize) AndAlso CDbl(objSize) > 0 Then parts.Add(Format(CDbl(objSize) / 1024, "#,##0.0") & " KB")
        If objDate IsNot Nothing AndAlso Not IsDBNull(objDate) AndAlso IsDate(objDate) Then parts.Add(CDate(objDate).ToString("g"))
        Return String.Join(", ", parts)
    End Function

    Private Sub frmOverwrite_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Private Sub rbtnVersion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnVersion.SelectedIndexChanged
        txtVersionNote.Enabled = rbtnVersion.SelectedIndex = 0
    End Sub

    ''' <summary>Leaves the answer for the callers and closes.</summary>
    Private Sub Answer(ByVal strAnswer As String, ByVal blnKeep As Boolean)
        strDupMsg = strAnswer
        If blnFolder Then
            clsFile.strDupFolderMsg = strAnswer
        Else
            clsFile.strDupFileMsg = strAnswer
        End If
        clsFile.blnKeepBoth = blnKeep
        blnCreateVersion = Not blnKeep AndAlso rbtnVersion.Visible AndAlso rbtnVersion.SelectedIndex = 0 AndAlso (strAnswer = "Yes" OrElse strAnswer = "Yes All")
        strVersionNote = If(blnCreateVersion, txtVersionNote.Text.Trim, "")
        DialogResult = If(strAnswer = "Cancel", DialogResult.Cancel, DialogResult.OK)
        Close()
    End Sub

    Private Sub cmdYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdYes.Click
        Answer("Yes", False)
    End Sub

    Private Sub cmdYesAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdYesAll.Click
        Answer("Yes All", False)
    End Sub

    Private Sub cmdNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNo.Click
        Answer("No", False)
    End Sub

    Private Sub cmdNoAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNoAll.Click
        Answer("No All", False)
    End Sub

    Private Sub cmdKeepBoth_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdKeepBoth.Click
        Answer("Yes", True)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Answer("Cancel", False)
    End Sub

End Class
