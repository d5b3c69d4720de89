' Manages which properties are assigned to a profile, using two grids: assigned
' (gdAssgProp/gvAssgProp) and available (gdAvailProp/gvAvailProp). Per row, the DATA TYPE value
' decides which editor the DEFAULT VALUE and DEPENDSON cells get, and choice lists come from
' database queries or from the cached dataset dslkpstatic_Ext. The GotFocus handlers store the
' last focused grid in focusedcontrol, and the edit button reads that field to decide whose
' focused row to edit; a double-click on the assigned grid also goes through that button. After
' the edit dialog closes, the assigned row is reloaded from PROPERTIES, or the available list is
' rebuilt without the ids already assigned.
Imports System
Imports System.DirectoryServices
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports MelranexBL
Imports System.Data.SqlClient
Imports ZenriMex.MainModule
Imports DVCommon.ModMain
Imports DVUser.User
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Partial Public Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Runs only when a cell enters edit mode. For DEFAULT VALUE it compares the row's DATA TYPE,
    ''' upper-cased with Cl_En, against DATE, NUMERIC, STATIC and EXTERNAL. Any other type keeps the
    ''' column's own editor.
    ''' </summary>
    Private Sub gvAssgProp_CustomRowCellEditForEditing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvAssgProp.CustomRowCellEditForEditing
        Try
            If e.Column.FieldName = "DEFAULT VALUE" Then
                If gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item("DATA TYPE")).ToString().ToUpper(Cl_En) = "DATE" Then


                    ' A new date editor is built for each edit. The row handle and blnhandle are
                    ' stored in form fields, which this routine itself never reads.
                    rpiDate = New RepositoryItemDateEdit
                    intRowhndl = e.RowHandle
                    blnhandle = True
                    ' Sets the mask to the standard long date pattern, so the edited date is shown
                    ' in its long form.
                    rpiDate.Mask.EditMask = "D"
                    e.RepositoryItem = rpiDate
                ElseIf gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item("DATA TYPE")).ToString().ToUpper(Cl_En) = "NUMERIC" Then
                    rpiSpnNum = New RepositoryItemSpinEdit()
                    e.RepositoryItem = rpiSpnNum
                    ' With IsFloatValue False the spin editor accepts whole numbers only.
                    rpiSpnNum.IsFloatValue = False
                ElseIf gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item("DATA TYPE")).ToString().ToUpper(Cl_En) = "STATIC" Then
                    ' The text editor is disabled, so the user can only pick a listed value or
                    ' leave the cell empty.
                    rpiCombo1 = New RepositoryItemComboBox()
                    rpiCombo1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                    rpiCombo1.AllowNullInput = DevExpress.Utils.DefaultBoolean.True
                    ' The allowed values are the PROPERTYVALUE rows whose PROPERTYID equals the
                    ' row's first column; any quote in the id is doubled before it goes into the
                    ' SQL text.
                    Dim tmpitems As DataTable = objDB.cmdDataTable("SELECT PROPERTYVALUE FROM PROPERTYVALUE WHERE PROPERTYID ='" & Convert.ToString(gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item(0))).Replace("'", "''") & "'")
                    For indx As Integer = 0 To tmpitems.Rows.Count - 1
                        rpiCombo1.Items.Add(tmpitems.Rows(indx).Item("PROPERTYVALUE"))
                    Next
                    ' The empty item is added after the real values, so it appears last and lets
                    ' the user clear the default.
                    rpiCombo1.Items.Add("")
                    e.RepositoryItem = rpiCombo1
                    ' Each value was already copied into the combo's Items, so disposing the query
                    ' table does not empty the list.
                    tmpitems.Dispose()
                ElseIf gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item("DATA TYPE")).ToString().ToUpper(Cl_En) = "EXTERNAL" Then
                    ''''''' external''''''''''''
                    Dim strpropid As String = gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item(0)).ToString()
                    ' The lookup editor is rebuilt on every edit, but its data comes from a table
                    ' in dslkpstatic_Ext named after the property id, so the query runs only when
                    ' that table is not present yet.
                    rpilkp = New RepositoryItemLookUpEdit
                    rpilkp.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                    rpilkp.AllowNullInput = DevExpress.Utils.DefaultBoolean.True
                    rpilkp.ShowFooter = False
                    rpilkp.ShowHeader = False
                    rpilkp.NullText = " "
                    Dim blnNewExt As Boolean = Not dslkpstatic_Ext.Tables.Contains(strpropid)
                    If blnNewExt Then
                        ' Reads the query text stored for this property and passes it as the QUERY
                        ' parameter to the GETVALUES procedure; strpropid goes along as the name
                        ' the result table is later looked up under.
                        Dim esql As String = objDB.cmdExecuteScalar("SELECT QUERY FROM EXTERNAL_PROPERTIES WHERE PROPERTYID='" & gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item(0)).ToString().Replace("'", "''") & "'", False)
                        Dim nNames As New ArrayList
                        Dim nvalues As New ArrayList
                        nNames.Add("QUERY")
                        nvalues.Add(esql)
                        Dim dtpropdsiIDo As New DataSet
                        ' The assignment replaces dslkpstatic_Ext with the returned dataset.
                        dslkpstatic_Ext = objDB.storeProcedureDataset("GETVALUES", nNames, nvalues, strpropid, Nothing, Nothing, Nothing)
                    End If
                    ' A result with no columns gets no data source, which leaves the lookup empty.
                    If dslkpstatic_Ext.Tables.Item(strpropid).Columns.Count > 0 Then
                        ' The blank row lets the user clear the value. It is added only right
                        ' after a fresh load, so editing property 12 a second time does not append
                        ' a second blank row to table 12.
                        Dim lvalues As DataRow = dslkpstatic_Ext.Tables.Item(strpropid).NewRow()
                        lvalues.Item(0) = "" ' empty item

                        If blnNewExt Then dslkpstatic_Ext.Tables.Item(strpropid).Rows.Add(lvalues)
                        rpilkp.DataSource = dslkpstatic_Ext.Tables.Item(strpropid)
                        rpilkp.PopulateColumns()
                        ' The first column is both the display and the value member, so the stored
                        ' default is exactly the text shown.
                        rpilkp.DisplayMember = dslkpstatic_Ext.Tables.Item(strpropid).Columns.Item(0).ToString
                        rpilkp.ValueMember = dslkpstatic_Ext.Tables.Item(strpropid).Columns.Item(0).ToString
                    End If

                    e.RepositoryItem = rpilkp
                End If
            End If

        Catch ex As Exception
            ' Errors are always written to the log and shown in a message box only when show_error
            ' is set.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Packs every assigned row into one string, with the ♠ character as separator, in the order
    ''' id, name, required flag, data type. For example a row becomes 12♠Invoice No♠True♠Text. The
    ''' list, the profile id and dtprofMap are then handed to a modal mapping form.
    ''' </summary>
    Private Sub btnprofmap_Click(sender As System.Object, e As System.EventArgs) Handles btnprofmap.Click
        Try
            Dim AssgList As New ArrayList
            For Each dr As DataRow In CType(gdAssgProp.DataSource, DataTable).Rows
                AssgList.Add(dr("PROPERTYID") & "♠" & dr("PROPERTY NAME") & "♠" & dr("REQUIRED FIELD") & "♠" & dr("DATA TYPE"))
            Next
            Dim frmpropmap As New frmPropFlnmMapping(strProfID, AssgList, dtprofMap)
            frmpropmap.ShowDialog()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Edits whichever grid last had focus, as recorded by the GotFocus handlers. If neither grid
    ''' did, propertyid stays empty and nothing happens.
    ''' </summary>
    Private Sub btneditindex_Click(sender As System.Object, e As System.EventArgs) Handles btneditindex.Click
        Try
            Dim propertyid As String = ""
            Dim proptype As String = ""
            Dim nrowhandle As Integer = -1
            Dim strPropName As String = ""
            Dim bavail As Boolean = False
            If focusedcontrol Is gdAssgProp Then
                bavail = True
                proptype = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, "PROPERTYFLAG").ToString()
                propertyid = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, "PROPERTYID").ToString()
                nrowhandle = gvAssgProp.FocusedRowHandle
                ' The assigned grid names this column PROPERTY NAME while the available grid uses
                ' PROPERTYNAME, so the branches must read different field names.
                strPropName = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, "PROPERTY NAME").ToString()
            ElseIf focusedcontrol Is gdAvailProp Then
                bavail = False
                proptype = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYFLAG").ToString()
                propertyid = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYID").ToString()
                nrowhandle = gvAvailProp.FocusedRowHandle
                strPropName = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYNAME").ToString()
            End If

            If Not (propertyid = "") Then
                ' Properties whose PROPERTYFLAG is 2 are refused with message A387 before any
                ' dialog opens.
                If (proptype = "2") Then
                    XtraMessageBox.Show(Message("A387"), strDVCommonTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Names equal to the six built-in resource names (from name, from email, to, CC,
                ' subject, received) are refused, and the name is put into message A396.
                If strPropName = My.Resources.Prop_FromName OrElse
                    strPropName = My.Resources.Prop_FromEmail OrElse
                    strPropName = My.Resources.Prop_to OrElse
                    strPropName = My.Resources.Prop_CC OrElse
                    strPropName = My.Resources.Prop_Subject OrElse
                    strPropName = My.Resources.Prop_Received Then
                    XtraMessageBox.Show(String.Format(Message("A396"), strPropName), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Opens the property dialog modally with mode 1 and the id. It is disposed right
                ' away, and the grid is refreshed after it closes.
                Dim editprop As New frmAddProperties(1, propertyid)
                editprop.Text = strDVTitleClient & " - " & My.Resources.Edit_Indexes
                editprop.ShowDialog()
                editprop.Dispose()
                ' bavail is True when the assigned grid was the source. Only that row's cells are
                ' then reloaded from PROPERTIES, and the same row handle is focused and selected
                ' again.
                If bavail Then
                    Dim dtprop As DataTable = objDB.cmdDataTable("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE ,PROPERTYFLAG,INHERITED FROM PROPERTIES WHERE PROPERTYID='" & propertyid.Replace("'", "''") & "'")
                    If dtprop.Rows.Count > 0 Then
                        gvAssgProp.SetRowCellValue(nrowhandle, "PROPERTY NAME", dtprop.Rows(0)("PROPERTYNAME").ToString)
                        gvAssgProp.SetRowCellValue(nrowhandle, "DESCRIPTION", dtprop.Rows(0)("PROPERTYDESC").ToString)
                        gvAssgProp.SetRowCellValue(nrowhandle, "DATA TYPE", dtprop.Rows(0)("DATATYPE").ToString)
                        gvAssgProp.SetRowCellValue(nrowhandle, "PROPERTYFLAG", dtprop.Rows(0)("PROPERTYFLAG").ToString)
                        gvAssgProp.SetRowCellValue(nrowhandle, "INHERITED", dtprop.Rows(0)("INHERITED").ToString)
                    End If
                    gvAssgProp.FocusedRowHandle = nrowhandle
                    gvAssgProp.ClearSelection()
                    gvAssgProp.SelectRow(nrowhandle)
                Else
                    ' For the available grid all properties are reloaded and every one that
                    ' appears in the assigned grid is removed, so the list holds only unassigned
                    ' properties.
                    dsProperty = New DataSet
                    dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE,INHERITED,PROPERTYFLAG FROM PROPERTIES")
                    For Each dr As DataRow In CType(gdAssgProp.DataSource, DataTable).Rows
                        Dim propertyidstr As String = dr("PROPERTYID")
                        Dim assgidFilter() As DataRow = dsProperty.Tables(0).Select("PROPERTYID='" & propertyidstr & "'")
                        Dim count As Integer
                        count = assgidFilter.Count
                        If count > 0 Then
                            ' Only the first match is removed, and the removal is committed at
                            ' once, so the table never carries rows marked deleted.
                            dsProperty.Tables(0).Rows.Remove(assgidFilter(0))
                            dsProperty.AcceptChanges()
                        End If
                    Next
                    gdAvailProp.DataSource = dsProperty.Tables(0)
                    gvAvailProp.RefreshData()
                    gdAvailProp.Focus()
                    ' Focus goes back to the same row position, which after the rebuild may hold a
                    ' different property.
                    gvAvailProp.FocusedRowHandle = nrowhandle
                    gvAvailProp.ClearSelection()
                    gvAvailProp.SelectRow(nrowhandle)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Right-button double-clicks are ignored. Only hits on a data cell or the row indicator start
    ''' an edit, so clicks on headers or empty space do nothing.
    ''' </summary>
    Private Sub gdAssgProp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdAssgProp.DoubleClick
        Dim info As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Try
            If DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(CType(e, MouseEventArgs)).Button = MouseButtons.Right Then Return
            info = gvAssgProp.CalcHitInfo(New Point(DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(CType(e, MouseEventArgs)).X, DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(CType(e, MouseEventArgs)).Y))
            If info.HitTest.ToString = "RowCell" OrElse info.HitTest.ToString = "RowIndicator" Then
                btneditindex.PerformClick()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' The user id, connection string and Indexing mode must all be set before ShowAICapture is
    ''' called with the profile id and Org_profilename. Errors here go to the client log only, with
    ''' no message box.
    ''' </summary>
    Private Sub ucAiCapture_AICaptureClicked() Handles ucAiCapture.AICaptureClicked
        Try
            ucAiCapture.UserID = strUserId
            ucAiCapture.ConnectionString = connectionString
            ucAiCapture.ControlUseAt = AICapture.AICapture.UseAt.Indexing
            ucAiCapture.ShowAICapture(strProfID, Org_profilename)
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(DVCommon.ModMain.LogLocation.ClientLog, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Records the grid that was focused last; btneditindex_Click reads it.
    ''' </summary>
    Private Sub gdAssgProp_GotFocus(sender As System.Object, e As System.EventArgs) Handles gdAssgProp.GotFocus
        focusedcontrol = gdAssgProp
    End Sub

    Private Sub gdAvailProp_GotFocus(sender As System.Object, e As System.EventArgs) Handles gdAvailProp.GotFocus
        focusedcontrol = gdAvailProp
    End Sub


    ''' <summary>
    ''' Unlike the editing event, this one also sets the editor used to draw cells, so the choice
    ''' affects how the value is shown as well as how it is edited.
    ''' </summary>
    Private Sub gvAssgProp_CustomRowCellEdit(sender As System.Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvAssgProp.CustomRowCellEdit
        Try
            If e.Column.FieldName = "DEFAULT VALUE" And gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item("DATA TYPE")).ToString().ToUpper(Cl_En) = "USERGROUP" Then
                ' USERGROUP defaults are picked from two fixed rows. PID 0 is shown as
                ' [CurrentUser], and a blank row clears the value, so a stored 0 displays as
                ' [CurrentUser].
                rpilkp = New RepositoryItemLookUpEdit
                rpilkp.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                rpilkp.AllowNullInput = DevExpress.Utils.DefaultBoolean.True
                rpilkp.ShowFooter = False
                rpilkp.ShowHeader = False
                rpilkp.NullText = " "
                Dim noneUser As New DataTable
                noneUser.Columns.Add("PID")
                noneUser.Columns.Add("PVAL")
                Dim curuser As DataRow = noneUser.NewRow
                curuser("PID") = "0"
                curuser("PVAL") = "[CurrentUser]"

                noneUser.Rows.Add(curuser)
                Dim nonerw As DataRow = noneUser.NewRow
                nonerw("PID") = ""
                nonerw("PVAL") = ""
                noneUser.Rows.Add(nonerw)
                rpilkp.DataSource = noneUser
                rpilkp.PopulateColumns()
                rpilkp.ValueMember = "PID"
                rpilkp.DisplayMember = "PVAL"
                ' Hiding PID leaves only the display text visible in the dropdown.
                rpilkp.Columns("PID").Visible = False
                e.RepositoryItem = rpilkp
            End If

            ' When intSaveMode is 1, DEPENDSON can be edited only for Text or Static rows that
            ' have no EXTERNALID or whose external entry is an index relation. Every other case
            ' gets a read-only text editor that cannot take focus.
            If intSaveMode = 1 Then
                If e.Column.FieldName = "DEPENDSON" And (gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item("DATA TYPE")).ToString().ToUpperInvariant() = "TEXT" Or gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item("DATA TYPE")).ToString().ToUpperInvariant() = "STATIC") And (gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns.Item("EXTERNALID")).ToString() = "" Or ISINDEXRELATION(e.RowHandle) = True) Then
                    e.RepositoryItem = lkpDependsOn
                    lkpDependsOn.NullText = " "
                    dtDependsOn = New DataTable
                    ' The candidates are the Text or Static rows of dtProp. If none match,
                    ' CopyToDataTable throws, and the Catch logs the error.
                    dtDependsOn = dtProp.Select("[DATA TYPE]='Text' or [DATA TYPE]='Static'").CopyToDataTable
                    Dim nr As DataRow = dtDependsOn.NewRow
                    nr("PROPERTY NAME") = ""
                    ' The blank entry with id -99 serves as the choice for no dependency.
                    nr("PROPERTYID") = "-99"
                    dtDependsOn.Rows.Add(nr)
                    dtDependsOn.AcceptChanges()
                    lkpDependsOn.DataSource = dtDependsOn
                    lkpDependsOn.Columns.Clear()
                    lkpDependsOn.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtDependsOn.Columns("PROPERTYID").ToString))
                    lkpDependsOn.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtDependsOn.Columns("PROPERTY NAME").ToString))
                    lkpDependsOn.DisplayMember = dtDependsOn.Columns("PROPERTY NAME").ToString
                    lkpDependsOn.ValueMember = dtDependsOn.Columns("PROPERTYID").ToString
                    ' Candidates are sorted by name, and the id column is hidden so only names
                    ' show.
                    lkpDependsOn.Columns("PROPERTY NAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                    lkpDependsOn.Columns(dtDependsOn.Columns("PROPERTYID").ToString).Visible = False
                    lkpDependsOn.ShowFooter = False
                    lkpDependsOn.ShowHeader = False
                ElseIf e.Column.FieldName = "DEPENDSON" Then
                    Dim rpiTxt As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
                    rpiTxt.ReadOnly = True
                    rpiTxt.AllowFocused = False
                    e.RepositoryItem = rpiTxt
                End If
            Else
                If e.Column.FieldName = "DEPENDSON" Then
                    Dim rpiTxt As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
                    rpiTxt.ReadOnly = True
                    rpiTxt.AllowFocused = False
                    e.RepositoryItem = rpiTxt
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Looks up the row's EXTERNALID in dt_exttable. It returns True only when that entry's
    ''' INDEXRELATION text is True. With no matching entry, or after an error, the function ends
    ''' without a Return and so gives the Boolean default, False.
    ''' </summary>
    Private Function ISINDEXRELATION(ByVal eRowHaNdle As Integer) As Boolean
        Try
            Dim indexconfID As String = gvAssgProp.GetRowCellValue(eRowHaNdle, gvAssgProp.Columns.Item("EXTERNALID")).ToString

            If Not (indexconfID = "") Then
                Dim dtview() As DataRow = dt_exttable.Select("ID='" & indexconfID & "'")
                If dtview.Length > 0 Then
                    If dtview(0)("INDEXRELATION").ToString = "True" Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

End Class
