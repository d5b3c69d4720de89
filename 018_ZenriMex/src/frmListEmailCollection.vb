' Lists the current user's email collection in a grid, lets the user add, edit or delete entries,
' and filters the list by the VISIBILITY flag. Loading the form and each successful change call
' refreshgrid. It refetches the whole collection, rebinds and re-dresses the grid, then restores
' cmbShow to the index held in indxseleceted. Each change handler saves the combo index and first
' sets it to -1, so restoring it counts as a change and cmbShow_SelectedIndexChanged reapplies the
' filter to the fresh data.
Imports System.Data
Imports DevExpress.XtraEditors
Imports DVCommon
Public Class frmListEmailCollection
    Dim dsemailcol As DataSet
    Private WithEvents chkInherited As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim indxseleceted As Integer
    ''' <summary>
    ''' Set True after any add, edit or delete completes here. Nothing in this form resets it, so
    ''' code holding the form can read it after the form closes.
    ''' </summary>
    Friend blnemailcollectionchanged As Boolean = False

    Private Sub frmListEmailCollection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call LoadApplicationIcon(Me)

            Me.Text = strDVTitleClient + " - " + Me.Text
            indxseleceted = 0
            refreshgrid()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only USERID carries a real value; the other criteria are blanked before fetching.
    ''' PopulateColumns rebuilds the columns from the new source, so every caption, order, width and
    ''' editor must be applied again on each call.
    ''' </summary>
    Private Function refreshgrid()
        Dim bcc As New MelranexBL.EMAILCOLLECTION
        bcc.USERID = MainModule.strUserId
        bcc.EMAILID = ""
        bcc.ENAME = ""
        bcc.VISIBILITY = False
        bcc.COMPNAME = ""

        dsemailcol = bcc.GETEMAILCOLLECTION()
        gdEmailList.DataSource = dsemailcol.Tables(0)

        gvEmailList.PopulateColumns()

        gvEmailList.Columns("ID").Visible = False
        gvEmailList.Columns("USERID").Visible = False
        gvEmailList.Columns("EMAILID").Caption = My.Resources.frmServer_gvUsers_Col_EMAIL_Cap
        gvEmailList.Columns("ENAME").Caption = My.Resources.option_Share_Grid_Column2
        gvEmailList.Columns("COMPNAME").Caption = My.Resources.Cap_Company
        gvEmailList.Columns("VISIBILITY").Caption = My.Resources.strPrivate
        ' USERNAME is captioned and placed only for admins; for other users it keeps whatever
        ' PopulateColumns gave it.
        If (blnIsAdmin = True) Then
            gvEmailList.Columns("USERNAME").Caption = My.Resources.Grid_Cap_CreatedBy
            gvEmailList.Columns("USERNAME").VisibleIndex = 3
            gvEmailList.Columns("USERNAME").Width = 50
        End If
        gvEmailList.Columns("ENAME").VisibleIndex = 0
        gvEmailList.Columns("ENAME").Width = 70
        gvEmailList.Columns("EMAILID").VisibleIndex = 1
        gvEmailList.Columns("EMAILID").Width = 100
        gvEmailList.Columns("COMPNAME").VisibleIndex = 2
        gvEmailList.Columns("COMPNAME").Width = 70
        gvEmailList.Columns("VISIBILITY").Width = 25
        gvEmailList.Columns("VISIBILITY").OptionsColumn.AllowEdit = False
        ' When the value differs from the current one, this raises cmbShow_SelectedIndexChanged,
        ' which swaps the full table for a filtered view if index 1 or 2 was remembered.
        cmbShow.SelectedIndex = indxseleceted
        ' VISIBILITY is drawn as an image check box, with image 1 of ImageCollection1 for checked
        ' rows; the column was made read-only above.
        chkInherited = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        chkInherited.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        chkInherited.Images = ImageCollection1
        chkInherited.ImageIndexChecked = 1
        gvEmailList.Columns("VISIBILITY").ColumnEdit = chkInherited

    End Function
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            With New FrmEmailCollection
                If .ShowDialog() = DialogResult.OK Then
                    ' Saved before clearing, so the refreshed grid keeps the user's filter.
                    indxseleceted = cmbShow.SelectedIndex
                    cmbShow.SelectedIndex = -1
                    blnemailcollectionchanged = True
                    refreshgrid()
                End If
            End With

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Try
            ' A negative handle means no data row is focused, so the click does nothing.
            If gvEmailList.FocusedRowHandle >= 0 Then
                With New FrmEmailCollection(FrmEmailCollection.mode.EDIT, CInt(gvEmailList.GetFocusedRowCellValue("ID").ToString()))
                    If .ShowDialog() = DialogResult.OK Then
                        indxseleceted = cmbShow.SelectedIndex
                        cmbShow.SelectedIndex = -1
                        blnemailcollectionchanged = True
                        refreshgrid()
                    End If
                End With
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If gvEmailList.FocusedRowHandle >= 0 Then
                If XtraMessageBox.Show(Message("A446"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    Dim de As New MelranexBL.EMAILCOLLECTION
                    ' Every field of the focused row is copied into the business object, not just
                    ' its ID.
                    de.ID = CInt(gvEmailList.GetFocusedRowCellValue("ID").ToString())
                    de.USERID = MainModule.strUserId
                    de.EMAILID = gvEmailList.GetFocusedRowCellValue("EMAILID").ToString()
                    de.ENAME = gvEmailList.GetFocusedRowCellValue("ENAME").ToString()
                    ' The cell's string form, such as "True", is turned back into a Boolean.
                    de.VISIBILITY = CBool(gvEmailList.GetFocusedRowCellValue("VISIBILITY").ToString())
                    de.COMPNAME = gvEmailList.GetFocusedRowCellValue("COMPNAME").ToString()
                    de.DELETEEMAILFROMCOLLECTION()
                    blnemailcollectionchanged = True

                    indxseleceted = cmbShow.SelectedIndex

                    cmbShow.SelectedIndex = -1
                    refreshgrid()
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub cmbShow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbShow.SelectedIndexChanged
        Try
            ' Index 0 shows all rows, 1 only rows with VISIBILITY 1 (captioned private) and 2 only
            ' rows with 0. The value -1, set just before a refresh, matches no branch and leaves
            ' the binding unchanged.
            If cmbShow.SelectedIndex = 0 Then
                gdEmailList.DataSource = dsemailcol.Tables(0)
            ElseIf cmbShow.SelectedIndex = 1 Then
                Dim dv As New DataView(dsemailcol.Tables(0), "VISIBILITY=1", "", DataViewRowState.CurrentRows)
                gdEmailList.DataSource = dv
            ElseIf cmbShow.SelectedIndex = 2 Then
                Dim dv As New DataView(dsemailcol.Tables(0), "VISIBILITY=0", "", DataViewRowState.CurrentRows)
                gdEmailList.DataSource = dv
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

End Class
