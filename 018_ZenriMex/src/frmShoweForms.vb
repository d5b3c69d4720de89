' Lists the e-forms returned by a stored procedure in a DevExpress grid and lets the user add,
' edit or delete a form, or flip its publish flag from inside the grid. Every change ends by
' calling getEFormList, which rebinds the grid and reapplies all column settings. The MouseUp
' handler records the pointer position in pt, and the DoubleClick handler reads it to decide
' whether to open the editor. Each handler logs its exceptions and shows them only when
' ModMain.show_error is set.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors.Repository
Imports DVCommon
Public Class frmShoweForms
    Private connWait As DevExpress.Utils.WaitDialogForm
    ''' <summary>
    ''' Last mouse-up position in grid coordinates, written by gvEForms_MouseUp and read by
    ''' gvEForms_DoubleClick; until the first mouse-up it is (0,0).
    ''' </summary>
    Private pt As Point
    Private Sub frmShoweForms_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Me.Text = ModMain.strDVTitleClient & " - " & My.Resources.EFORMLISTING
            getEFormList()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Runs EFORM_GETEFORMLIST with the single parameter MODE=2 and binds the result. Add stays
    ''' enabled in both branches, while Edit and Delete are enabled only when at least one row comes
    ''' back.
    ''' </summary>
    Private Sub getEFormList()
        Try
            Dim DT As New DataTable
            Dim arrColName As New ArrayList
            Dim arrValue As New ArrayList
            arrColName.Add("MODE")
            arrValue.Add(2)
            DT = MainModule.objDB.storeProcedureDataTable("EFORM_GETEFORMLIST", arrColName, arrValue, Nothing)
            If DT.Rows.Count = 0 Then
                Me.btnAddEForm.Enabled = True
                Me.btnEditEForm.Enabled = False
                Me.btnDeleteEForm.Enabled = False
            Else
                Me.btnAddEForm.Enabled = True
                Me.btnEditEForm.Enabled = True
                Me.btnDeleteEForm.Enabled = True
            End If

            Me.gdEForms.DataSource = DT
            ' PopulateColumns rebuilds the columns from the new DataTable, so every caption,
            ' width, edit option and editor below must be set again on each reload. The name
            ' lookups rely on the procedure returning exactly these column names.
            Me.gvEForms.PopulateColumns()
            Me.gvEForms.Columns("FORMID").Visible = False
            Me.gvEForms.Columns("FORMNAME").Caption = My.Resources.Cap_Name
            Me.gvEForms.Columns("FORMDESC").Caption = My.Resources.Cap_Desc
            Me.gvEForms.Columns("CREATEDDATE").Caption = My.Resources.clsGrid_Cap_CreatedDt
            Me.gvEForms.Columns("MODIFIEDDATE").Caption = My.Resources.clsGrid_Cap_ModifiedDt
            Me.gvEForms.Columns("VERSIONNO").Caption = My.Resources.clsGrid_Cap_Version
            Me.gvEForms.Columns("PUBLISHMODE").Caption = My.Resources.EFormActive
            Me.gvEForms.Columns("FORMNAME").Width = 65
            Me.gvEForms.Columns("FORMDESC").Width = 90
            Me.gvEForms.Columns("CREATEDDATE").Width = 40
            Me.gvEForms.Columns("MODIFIEDDATE").Width = 40
            Me.gvEForms.Columns("VERSIONNO").Width = 25
            Me.gvEForms.Columns("PUBLISHMODE").Width = 30
            Me.gvEForms.Columns("FORMNAME").OptionsColumn.AllowEdit = False
            Me.gvEForms.Columns("FORMDESC").OptionsColumn.AllowEdit = False
            Me.gvEForms.Columns("CREATEDDATE").OptionsColumn.AllowEdit = False
            Me.gvEForms.Columns("MODIFIEDDATE").OptionsColumn.AllowEdit = False
            Me.gvEForms.Columns("VERSIONNO").OptionsColumn.AllowEdit = False
            Me.gvEForms.Columns("PUBLISHMODE").OptionsColumn.AllowEdit = False
            ' PUBLISHMODE is drawn with the shared check editor, so the flag appears as a checkbox
            ' rather than a number.
            Me.chk.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
            Me.gvEForms.Columns("PUBLISHMODE").ColumnEdit = Me.chk
            ' I like focussed the last inserted record
            Me.gvEForms.FocusedRowHandle = DT.Rows.Count - 1
            Me.gvEForms.Columns("VERSIONNO").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fires while a cell value is changing, and e.Value holds the new value. For PUBLISHMODE it
    ''' writes that value straight to EFORM_MASTER for the focused row's FORMID.
    ''' </summary>
    Private Sub gvEForms_CellValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvEForms.CellValueChanging
        Try
            If e.Column Is Me.gvEForms.Columns("PUBLISHMODE") Then
                Dim strSql As String
                Dim FormID As String = Me.gvEForms.GetFocusedRowCellValue("FORMID")
                ' A true value becomes 1 and false becomes 0. Single quotes in the id are doubled,
                ' so an id of A'B is sent as 'A''B'.
                strSql = "UPDATE EFORM_MASTER SET PUBLISHMODE=" & IIf(e.Value, 1, 0) & " WHERE FORMID='" & Replace(FormID, "'", "''") & "'"
                MainModule.objDB.cmdExecuteNonQuery(strSql, Nothing, Nothing, Nothing, Nothing)
            End If
            ' The list is reloaded after a change to any column, not only PUBLISHMODE; the rebind
            ' then moves focus to the last row.
            getEFormList()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The DoubleClick arguments carry no coordinates, so the position saved by MouseUp is
    ''' hit-tested instead.
    ''' </summary>
    Private Sub gvEForms_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gvEForms.DoubleClick
        Try
            Dim hInfo As New GridHitInfo
            ' The editor opens only when the hit lands on a data cell; headers, indicators and
            ' empty space are ignored. The test compares the enum name as text.
            If Me.gvEForms.CalcHitInfo(pt).HitTest.ToString() = "RowCell" Then
                btnEditEForm_Click(sender, e)
            End If
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub gvEForms_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvEForms.MouseUp
        Try
            ' Saved so the DoubleClick handler that follows can tell what was clicked.
            pt = New Point(e.X, e.Y)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The wait dialog covers only the construction of the editor form and is disposed before the
    ''' modal dialog appears. The list is reloaded only when the editor returns OK.
    ''' </summary>
    Private Sub btnAddEForm_Click(sender As Object, e As EventArgs) Handles btnAddEForm.Click
        Try
            connWait = New DevExpress.Utils.WaitDialogForm("", My.Resources.App_PleaseWait, New System.Drawing.Size(170, 50))
            connWait.Show()

            ' New mode is given an empty form id.
            Dim frm As New frmCreateEditEForms(frmCreateEditEForms.OpenMode.NewMode, "")
            connWait.Dispose()
            If frm.ShowDialog = DialogResult.OK Then
                getEFormList()
            End If
            frm.Dispose()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when no row is selected. The focused row handle is restored after the reload,
    ''' so focus returns to the same row position rather than to the same form id.
    ''' </summary>
    Private Sub btnEditEForm_Click(sender As Object, e As EventArgs) Handles btnEditEForm.Click
        Try
            If Me.gvEForms.SelectedRowsCount > 0 Then
                Dim FormID As String = Me.gvEForms.GetFocusedRowCellValue("FORMID")

                Dim FocusedRowHandle As Integer = Me.gvEForms.FocusedRowHandle
                Dim frm As New frmCreateEditEForms(frmCreateEditEForms.OpenMode.EditMode, FormID)

                If frm.ShowDialog = DialogResult.OK Then
                    getEFormList()
                    Me.gvEForms.FocusedRowHandle = FocusedRowHandle
                End If
                frm.Dispose()
            End If
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnDeleteEForm_Click(sender As Object, e As EventArgs) Handles btnDeleteEForm.Click
        Try
            ' Asks for confirmation, with No (Button2) as the default answer, and deletes through
            ' EFORM_DELETEEFORM using the focused row's FORMID.
            If DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("EF3"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Dim arrColName As New ArrayList
                Dim arrValue As New ArrayList
                arrColName.Add("FORMID")
                arrValue.Add(Me.gvEForms.GetFocusedRowCellValue("FORMID"))
                MainModule.objDB.storeProcedureNonQuery("EFORM_DELETEEFORM", arrColName, arrValue)
            End If
            ' Reloads even when the user answers No.
            getEFormList()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            ' Setting DialogResult on a form shown modally closes it.
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
