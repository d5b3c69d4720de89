' Shows a dialog for handing ownership of a file or folder to another user. On load it looks up
' the current owner's name and fills a grid with one checkbox row per active user. It then ticks
' the row whose name matches that owner. The checkbox handlers untick every row other than the
' focused one. On OK, the first ticked row supplies the new owner's id and name. The UPDATEOWNER
' stored procedure is called with a mode chosen from the id's two-letter prefix and the folder
' checkbox. The dialog then closes with OK and records an audit event.
Imports ZenriMex
Imports FirebirdSql.Data.FirebirdClient
Public Class frmChangeOwner
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' strFileId is the item id, and its first two characters ("FL" or "FD") choose the update
    ''' mode. strOwnID is the current owner's userid; both are set only by the two-argument
    ''' constructor, and both Load and OK read them.
    ''' </summary>
    Dim strFileId, strOwnID As String
    ''' <summary>
    ''' strOwnr and strOwnIDr are filled by cmdOK_Click from the chosen row, so the caller can read
    ''' the new owner after a DialogResult of OK.
    ''' </summary>
    Public strOwnr As String
    Public strOwnIDr As String
    Dim dsuser As New DataSet
    ''' <summary>
    ''' Set to True only when OK finds a ticked row, and never reset afterwards.
    ''' </summary>
    Dim blnselectuser As Boolean
#Region "Form Code"
    ''' <summary>
    ''' The strOwnr parameter is the current owner's userid and shadows the public field of the same
    ''' name; it is stored in strOwnID, not in that field.
    ''' </summary>
    Public Sub New(ByVal strOwnr As String, ByVal strfid As String)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        strFileId = strfid
        strOwnID = strOwnr
        InitializeComponent()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region
    Private Sub frmChangeOwner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim drRecord As FbDataReader
        Try
            Dim dtTemp As New DataTable
            Dim cols2(3) As DataColumn
            Dim dr2 As DataRow
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle + " - Change Owner"
            ' Single quotes are doubled so the id fits inside the SQL literal; for example, ab'c
            ' becomes ab''c.
            Dim strchangeownr As String = objDB.cmdExecuteScalar("select username from usermaster where userid='" & Replace(strOwnID, "'", "''") & "'", False)
            txtowner.Text = strchangeownr
            ' The reader is read by position, so the column order matters: userid first, then
            ' username.
            drRecord = objDB.cmdExecuteReader("select userid, username from usermaster where delflag<>0 order by username")
            cols2(0) = New DataColumn("colCownr", Type.GetType("System.String"))
            cols2(1) = New DataColumn("colUseId", Type.GetType("System.String"))
            cols2(2) = New DataColumn("colUserName", Type.GetType("System.String"))
            dtTemp.Columns.AddRange(cols2)
            dsuser.Tables.Add(dtTemp)
            gdUsers.DataSource = dtTemp
            If drRecord.HasRows Then
                Do While drRecord.Read()
                    dr2 = dtTemp.NewRow
                    ' Each row starts as the string "0", which matches the checkbox's
                    ' ValueUnchecked; the OK step compares against the string "1".
                    dr2(0) = "0"
                    dr2(1) = drRecord(0)
                    dr2(2) = drRecord(1)
                    dtTemp.Rows.Add(dr2)
                Loop
            End If
            gvUsers.OptionsMenu.EnableColumnMenu = False
            ' Column 1 holds the userid, which stays hidden but is read back by name on OK.
            gvUsers.Columns(1).Visible = False
            gvUsers.Columns(2).Caption = "Available Users"
            gvUsers.Columns(0).Caption = "Owner"
            gvUsers.Columns(0).OptionsColumn.AllowEdit = True
            gvUsers.Columns(2).OptionsColumn.AllowEdit = False
            gvUsers.Columns(2).OptionsColumn.AllowFocus = False
            gvUsers.OptionsView.ShowGroupPanel = False
            gvUsers.Columns(0).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvUsers.Columns(0).OptionsColumn.AllowSize = False
            gvUsers.Columns(0).OptionsFilter.AllowAutoFilter = False
            gvUsers.Columns(2).OptionsFilter.AllowAutoFilter = False
            gvUsers.OptionsSelection.MultiSelect = False
            gvUsers.OptionsSelection.EnableAppearanceFocusedCell = False
            gvUsers.OptionsSelection.EnableAppearanceFocusedRow = True
            gvUsers.OptionsCustomization.AllowColumnMoving = False
            gvUsers.OptionsCustomization.AllowFilter = False
            gvUsers.Columns(0).Width = 30
            gvUsers.Columns(2).Width = 100
            Me.rpiuserchkbox = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
            Me.gdUsers.RepositoryItems.Add(rpiuserchkbox)
            With rpiuserchkbox
                .CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
                .ValueChecked = "1"
                .ValueUnchecked = "0"
                .ValueGrayed = DBNull.Value
                .NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            End With
            Dim j As Integer
            ' The current owner is matched by display name, not by id, so if two users share a
            ' name only the first is ticked. This runs before the checkbox editor is attached.
            For j = 0 To gvUsers.RowCount - 1
                If gvUsers.GetRowCellValue(j, gvUsers.Columns(2)) = Me.txtowner.Text Then
                    gvUsers.SetRowCellValue(j, gvUsers.Columns(0), "1")
                    Exit For
                End If
            Next
            gvUsers.Columns(0).ColumnEdit = rpiuserchkbox
            ' The folder-files option only affects "FD" items, so it is disabled for files.
            If strFileId.Substring(0, 2) = "FL" Then
                Me.cbxFolderFiles.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            ' drRecord is still Nothing if an earlier step threw, hence the check before closing.
            If drRecord IsNot Nothing Then drRecord.Close()
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every other row to "0" so that only the focused row can remain ticked. The loop uses
    ''' the index i as a row handle.
    ''' </summary>
    Private Sub rpiuserchkbox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiuserchkbox.Click
        Try
            Dim i As Integer = 0
            Dim currentRow As Integer = gvUsers.FocusedRowHandle
            For i = 0 To gvUsers.RowCount - 1
                If i <> currentRow Then
                    gvUsers.SetRowCellValue(i, gvUsers.Columns(0), "0")
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same single-tick rule when the checkbox is toggled from the keyboard.
    ''' </summary>
    Private Sub rpiuserchkbox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rpiuserchkbox.KeyUp
        Try
            Dim i As Integer = 0
            Dim currentRow As Integer = gvUsers.FocusedRowHandle
            For i = 0 To gvUsers.RowCount - 1
                If i <> currentRow Then
                    gvUsers.SetRowCellValue(i, gvUsers.Columns(0), "0")
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Prevents a repeat submit; only a cell edit raising CellValueChanging turns the button
        ' back on.
        cmdOK.Enabled = False
        Try
            Dim i As Integer
            For i = 0 To gvUsers.RowCount - 1
                ' The first row holding "1" wins, and the loop stops there.
                If gvUsers.GetRowCellValue(i, gvUsers.Columns(0)) = "1" Then
                    blnselectuser = True
                    strOwnIDr = gvUsers.GetRowCellValue(i, gvUsers.Columns("colUseId"))
                    strOwnr = gvUsers.GetRowCellValue(i, gvUsers.Columns("colUserName"))
                    Exit For
                End If
            Next
            If blnselectuser = True Then
                ' The keys and values are paired by position. INTID is "1" for a file, "2" for a
                ' folder with its files, and "3" for a folder alone. For example, an "FD" id with
                ' the box checked sends INTID 2, FLID id, SUID old owner, DUID new owner, and CID
                ' strUserId.
                If strFileId.Substring(0, 2) = "FL" Then
                    Dim dbKeys As New ArrayList
                    Dim dbVals As New ArrayList
                    dbKeys.Add("INTID")
                    dbVals.Add("1")
                    dbKeys.Add("FLID")
                    dbVals.Add(strFileId.Trim)
                    dbKeys.Add("SUID")
                    dbVals.Add(strOwnID.Trim)
                    dbKeys.Add("DUID")
                    dbVals.Add(strOwnIDr.Trim)
                    dbKeys.Add("CID")
                    dbVals.Add(strUserId)
                    objDB.storeProcedureNonQuery("UPDATEOWNER", dbKeys, dbVals)
                End If
                ' An id with neither prefix calls no procedure, but still closes with OK and is
                ' audited.
                If strFileId.Substring(0, 2) = "FD" Then
                    If cbxFolderFiles.Checked = True Then
                        Dim dbKeys As New ArrayList
                        Dim dbVals As New ArrayList
                        dbKeys.Add("INTID")
                        dbVals.Add("2")
                        dbKeys.Add("FLID")
                        dbVals.Add(strFileId.Trim)
                        dbKeys.Add("SUID")
                        dbVals.Add(strOwnID.Trim)
                        dbKeys.Add("DUID")
                        dbVals.Add(strOwnIDr.Trim)
                        dbKeys.Add("CID")
                        dbVals.Add(strUserId)
                        objDB.storeProcedureNonQuery("UPDATEOWNER", dbKeys, dbVals)
                    Else
                        Dim dbKeys As New ArrayList
                        Dim dbVals As New ArrayList
                        dbKeys.Add("INTID")
                        dbVals.Add("3")
                        dbKeys.Add("FLID")
                        dbVals.Add(strFileId.Trim)
                        dbKeys.Add("SUID")
                        dbVals.Add(strOwnID.Trim)
                        dbKeys.Add("DUID")
                        dbVals.Add(strOwnIDr.Trim)
                        dbKeys.Add("CID")
                        dbVals.Add(strUserId)
                        objDB.storeProcedureNonQuery("UPDATEOWNER", dbKeys, dbVals)
                    End If
                End If
                ' DialogResult is set before Close so the caller sees OK; the audit event is
                ' written after the form closes.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                AddEvent(Me.strFileId, AuditEvent.ChangedOwner, "", AuditAccess.Access)
            Else
                ' With nothing ticked, the dialog stays open and OK remains disabled until the
                ' user changes a cell.
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A90"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                gvUsers.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any edit to a grid cell, including ticking a user, re-enables OK.
    ''' </summary>
    Private Sub gvUsers_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvUsers.CellValueChanging
        Try
            cmdOK.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
