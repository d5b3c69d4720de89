Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' A local watch folder of the user on this computer (WATCHFOLDER, LOCAL_GLOBALWATCHFOLDER 0): its
''' name, the folder watched, a description and how its documents are filed. Written from its
''' callers: the options' watch-folder page (New(WFID), "" for a new one) and the watch-folder
''' filing window's menu (New(False, Nothing), a new one).
''' </summary>
Public Class frmLocalWFSetting

    Private ReadOnly strWFId As String

    Public Sub New(ByVal strWFId As String)
        InitializeComponent()
        Me.strWFId = If(strWFId, "")
    End Sub

    ''' <summary>blnEdit with objWFId edits that watch folder; otherwise a new one is made.</summary>
    Public Sub New(ByVal blnEdit As Boolean, ByVal objWFId As Object)
        Me.New(If(blnEdit AndAlso objWFId IsNot Nothing AndAlso Not IsDBNull(objWFId), objWFId.ToString, ""))
    End Sub

    ''' <summary>The id of the watch folder saved (after OK).</summary>
    Public ReadOnly Property WFID As String
        Get
            Return savedId
        End Get
    End Property
    Private savedId As String = ""

    Private Sub frmLocalWFSetting_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            If strWFId = "" Then Exit Sub
            Dim dt As DataTable = objDB.cmdDataTable("SELECT FOLDERNAME,FOLDERPATH,DESCRIPTION,INCLUDESUBFOL,KEEPORIGINALDATE,DELETEFROMSOURCE FROM WATCHFOLDER WHERE WFID=@WFID",
                                                     New ArrayList From {"WFID"}, New ArrayList From {strWFId})
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
            Dim dr As DataRow = dt.Rows(0)
            txtName.Text = dr("FOLDERNAME").ToString
            btnPath.Text = dr("FOLDERPATH").ToString
            txtDesc.Text = dr("DESCRIPTION").ToString
            chkIncludeSub.Checked = AsBool(dr("INCLUDESUBFOL"))
            chkKeepDate.Checked = AsBool(dr("KEEPORIGINALDATE"))
            chkDeleteSource.Checked = AsBool(dr("DELETEFROMSOURCE"))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Shared Function AsBool(ByVal value As Object) As Boolean
        If value Is Nothing OrElse IsDBNull(value) Then Return False
        If TypeOf value Is Boolean Then Return CBool(value)
        Return Convert.ToInt32(value) <> 0
    End Function

    Private Sub btnPath_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnPath.ButtonClick
        Using dlg As New FolderBrowserDialog
            If Directory.Exists(btnPath.Text) Then dlg.SelectedPath = btnPath.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                btnPath.Text = dlg.SelectedPath
                If txtName.Text.Trim = "" Then txtName.Text = Path.GetFileName(dlg.SelectedPath.TrimEnd("\"c, "/"c))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Keeps the watch folder: a name (A21 without), a folder that exists (A105 otherwise) and not
    ''' the name of another of the user's local watch folders on this computer.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            Dim strName As String = txtName.Text.Trim
            Dim strPath As String = btnPath.Text.Trim
            If strName = "" Then
                XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            End If
            If strPath = "" OrElse Not Directory.Exists(strPath) Then
                XtraMessageBox.Show(Me, Message("A105"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnPath.Focus()
                Exit Sub
            End If
            Dim objSame As Object = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER=0 AND USERID=@UID AND COMPUTERNAME=@PC AND UPPER(FOLDERNAME)=UPPER(@NAME) AND WFID<>@WFID",
                                                           New ArrayList From {"UID", "PC", "NAME", "WFID"},
                                                           New ArrayList From {strUserId, strComputerName, strName, strWFId})
            If objSame IsNot Nothing AndAlso Not IsDBNull(objSame) AndAlso CInt(objSame) > 0 Then
                XtraMessageBox.Show(Me, strName & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            End If

            Dim arrNames As New ArrayList From {"NAME", "PATH", "DESC", "SUB", "KEEP", "DEL"}
            Dim arrValues As New ArrayList From {strName, strPath, txtDesc.Text.Trim, If(chkIncludeSub.Checked, 1, 0), If(chkKeepDate.Checked, 1, 0), If(chkDeleteSource.Checked, 1, 0)}
            If strWFId = "" Then
                Dim objMax As Object = objDB.cmdExecuteScalar("SELECT MAX(CAST(WFID AS INTEGER)) FROM WATCHFOLDER", False)
                savedId = (If(objMax Is Nothing OrElse IsDBNull(objMax), 0, CInt(objMax)) + 1).ToString
                arrNames.AddRange({"WFID", "UID", "PC"})
                arrValues.AddRange({savedId, strUserId, strComputerName})
                objDB.cmdExecuteNonQuery("INSERT INTO WATCHFOLDER (WFID,FOLDERNAME,FOLDERPATH,DESCRIPTION,LOCAL_GLOBALWATCHFOLDER,USERID,COMPUTERNAME,INCLUDESUBFOL,KEEPORIGINALDATE,DELETEFROMSOURCE,WF_DELETED_MARKED,LASTMODIFYDATETIME) " &
                                         "VALUES (@WFID,@NAME,@PATH,@DESC,0,@UID,@PC,@SUB,@KEEP,@DEL,0,CURRENT_TIMESTAMP)", arrNames, arrValues, Nothing, Nothing)
            Else
                savedId = strWFId
                arrNames.Add("WFID")
                arrValues.Add(strWFId)
                objDB.cmdExecuteNonQuery("UPDATE WATCHFOLDER SET FOLDERNAME=@NAME,FOLDERPATH=@PATH,DESCRIPTION=@DESC,INCLUDESUBFOL=@SUB,KEEPORIGINALDATE=@KEEP,DELETEFROMSOURCE=@DEL,LASTMODIFYDATETIME=CURRENT_TIMESTAMP WHERE WFID=@WFID",
                                         arrNames, arrValues, Nothing, Nothing)
            End If
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
