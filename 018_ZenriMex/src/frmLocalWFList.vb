Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' The user's local watch folders on this computer (WATCHFOLDER, LOCAL_GLOBALWATCHFOLDER 0), to add,
''' change (frmLocalWFSetting) or remove. Written from its caller, the watch-folder filing window's
''' "view local watch folders" menu.
''' </summary>
Public Class frmLocalWFList

    Private Sub frmLocalWFList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FillList()
    End Sub

    Private Sub FillList()
        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT WFID,FOLDERNAME,FOLDERPATH,DESCRIPTION FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER=0 AND USERID=@UID AND COMPUTERNAME=@PC ORDER BY FOLDERNAME",
                                                     New ArrayList From {"UID", "PC"}, New ArrayList From {strUserId, strComputerName})
            gdLWF.DataSource = dt
            gvLWF.PopulateColumns()
            If gvLWF.Columns("WFID") IsNot Nothing Then gvLWF.Columns("WFID").Visible = False
            If gvLWF.Columns("FOLDERNAME") IsNot Nothing Then gvLWF.Columns("FOLDERNAME").Caption = My.Resources.Grid_Cap_Foldername
            If gvLWF.Columns("FOLDERPATH") IsNot Nothing Then gvLWF.Columns("FOLDERPATH").Caption = My.Resources.clsGrid_Cap_Path
            If gvLWF.Columns("DESCRIPTION") IsNot Nothing Then gvLWF.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
            Dim blnAny As Boolean = dt IsNot Nothing AndAlso dt.Rows.Count > 0
            btnEdit.Enabled = blnAny
            btnDelete.Enabled = blnAny
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Function FocusedId() As String
        If gvLWF.FocusedRowHandle < 0 Then Return ""
        Return Convert.ToString(gvLWF.GetRowCellValue(gvLWF.FocusedRowHandle, "WFID"))
    End Function

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click
        Using frm As New frmLocalWFSetting("")
            If frm.ShowDialog(Me) = DialogResult.OK Then FillList()
        End Using
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click, gvLWF.DoubleClick
        Dim strId As String = FocusedId()
        If strId = "" Then Exit Sub
        Using frm As New frmLocalWFSetting(strId)
            If frm.ShowDialog(Me) = DialogResult.OK Then FillList()
        End Using
    End Sub

    ''' <summary>Removes the watch folder (not the folder on disk) after asking (A14).</summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Try
            Dim strId As String = FocusedId()
            If strId = "" Then Exit Sub
            Dim strName As String = Convert.ToString(gvLWF.GetRowCellValue(gvLWF.FocusedRowHandle, "FOLDERNAME"))
            If XtraMessageBox.Show(Me, Message("A14") & " " & strName & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            objDB.cmdExecuteNonQuery("DELETE FROM WATCHFOLDERPROPERTY WHERE WFID=@WFID", New ArrayList From {"WFID"}, New ArrayList From {strId}, Nothing, Nothing)
            objDB.cmdExecuteNonQuery("DELETE FROM WATCHFOLDER WHERE WFID=@WFID", New ArrayList From {"WFID"}, New ArrayList From {strId}, Nothing, Nothing)
            FillList()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
