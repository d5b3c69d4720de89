' Handles events on the new-folder form: opening the icon picker, tracking the chosen section,
' showing and closing a wait dialog, and refreshing the name, description and notes boxes when the
' property profile reports changes. Profile and property-value changes both ask PropProf to build
' texts from its mappings, put them into whichever panel is visible (folder or CSV), and then call
' SETLOCKED_FILENAMEDESCNOTE. Profile changes also recompute numeric dynamic-tag properties once
' the form is loaded. Each handler logs its errors and shows them only when show_error is set.
Imports MelraNexApp = MelranexBL.Melranex
Imports DVCommon
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports System.Drawing
Imports DevExpress.XtraRichEdit.Fields
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraRichEdit
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub HypChangeIconCSV_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HypChangeIconCSV.OpenLink
        Try
            ' Icons are loaded before the panel is made visible, so the panel opens already
            ' filled.
            LoadIcon()
            pnlIcon.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub lkupSectionCSV_EditValueChanged(sender As Object, e As EventArgs) Handles lkupSectionCSV.EditValueChanged
        Try
            ' strSecID follows the section lookup and is the shared value other code reads for the
            ' chosen section.
            strSecID = lkupSectionCSV.EditValue
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A dialog is created only when strContain has text; Nothing or "" creates none. Its width
    ''' grows with the message: a 20-character message gives a 220 by 75 box, and the please-wait
    ''' resource text is added on a second line.
    ''' </summary>
    Public Sub WaitDialogFrm(Optional strContain As String = Nothing, Optional parentForms As Form = Nothing)
        Try
            If parentForms Is Nothing Then
                parentForms = objMain
            End If
            If strContain <> "" Then
                WaitDlgForm = New DevExpress.Utils.WaitDialogForm("", strContain & vbNewLine & My.Resources.App_PleaseWait,
                                New Size(strContain.Length + 200, 75))
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub WaitDialogFormClose(Optional ByVal blnClose As Boolean = False)
        Try
            ' With no dialog ever created there is nothing to close, so the method returns at
            ' once.
            If WaitDlgForm Is Nothing Then
                Exit Sub
            End If

            If WaitDlgForm IsNot Nothing Or WaitDlgForm.IsDisposed = False Then
                WaitDlgForm.Close()
                WaitDlgForm.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub PropProf_ProfileChanged(value As Object) Handles PropProf.ProfileChanged
        Dim strFileName As String
        Dim strDesc As String
        Dim strNote As String
        Dim updatedTag As String
        Dim strval1 As String
        Try

            ' When the profile has property mappings, the texts come from them. Otherwise only the
            ' locking and numeric update below run.
            If PropProf.dtProfPropMap.Rows.Count > 0 Then
                If pnlFoder.Visible = True Then
                    ' Unlike the value-change handler, the file name is written even when the
                    ' mapping returns an empty string.
                    strFileName = PropProf.SetMappedFileName("", "", "", Nothing)
                    txtName.Text = strFileName
                    strDesc = PropProf.SetMappedFileDesc("", "", Nothing)
                    If strDesc <> "" Then
                        txtDesc.Text = strDesc
                    End If
                    strNote = PropProf.SetMappedDocNotes("", "", Nothing)
                    If strNote <> "" Then
                        txtNotes.Text = strNote
                    End If
                    ' Locking runs after the boxes are filled, so it acts on the mapped texts.
                    SETLOCKED_FILENAMEDESCNOTE()
                    'Update Mapped Numeric Dynamic Tag
                    If blnIsloaded = True Then
                        For Each rowpropval As DataRow In PropProf.dtProp.Rows
                            If rowpropval("PROPERTYFLAG") = "3" And rowpropval("DATATYPE") = "Numeric" Then
                                ' Only properties with flag "3" and type Numeric are recomputed.
                                ' PROPERTYVALUE has to be set first, because UpdateNumericIndex
                                ' then reads the new value to rebuild DYNAMIC_TAGS.
                                rowpropval("PROPERTYVALUE") = PropProf.EVALUATE_DYNAMIC_INDEX(rowpropval("DYNAMIC_TAGS").ToString, rowpropval("DATATYPE").ToString)
                                updatedTag = PropProf.UpdateNumericIndex(rowpropval("PROPERTYID"), rowpropval("PROPERTYVALUE"), rowpropval("DYNAMIC_TAGS").ToString)
                                rowpropval("DYNAMIC_TAGS") = updatedTag
                            End If
                        Next
                    End If
                ElseIf pnlFolderCSV.Visible = True Then
                    ' The CSV panel has no name box. Its description is replaced even when the
                    ' mapping gives an empty string.
                    strDesc = PropProf.SetMappedFileDesc("", "", Nothing)
                    txtDescCSV.Text = strDesc
                    ' The current trimmed CSV notes are passed in, so the mapping can build on
                    ' what the user typed.
                    strNote = PropProf.SetMappedDocNotes("", txtNotesCSV.Text.Trim, Nothing)
                    If strNote <> "" Then
                        txtNotesCSV.Text = strNote
                    End If
                    SETLOCKED_FILENAMEDESCNOTE()
                End If
            Else
                'Update Numeric Dynamic Tag
                SETLOCKED_FILENAMEDESCNOTE()
                ' Without mappings, numeric dynamic tags are still recalculated in the same
                ' value-then-tags order, but only after the form has finished loading.
                If blnIsloaded = True Then
                    For Each rowpropval As DataRow In PropProf.dtProp.Rows
                        If rowpropval("PROPERTYFLAG") = "3" And rowpropval("DATATYPE") = "Numeric" Then
                            rowpropval("PROPERTYVALUE") = PropProf.EVALUATE_DYNAMIC_INDEX(rowpropval("DYNAMIC_TAGS").ToString, rowpropval("DATATYPE").ToString)
                            strval1 = PropProf.UpdateNumericIndex(rowpropval("PROPERTYID"), rowpropval("PROPERTYVALUE"), rowpropval("DYNAMIC_TAGS").ToString)
                            rowpropval("DYNAMIC_TAGS") = strval1
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the mapped texts after a single cell edit. Each box is overwritten only when the
    ''' mapping returns text, so an empty result leaves the user's own text in place. Numeric
    ''' dynamic tags are not recomputed here.
    ''' </summary>
    Private Sub PropProf_PropValChanged(irow As Integer, col As GridColumn, value As Object) Handles PropProf.PropValChanged
        Dim strFileName As String
        Dim strDesc As String
        Dim strNote As String
        Try
            ' With no mappings, only the lock state is refreshed.
            If PropProf.dtProfPropMap.Rows.Count > 0 Then
                'Update Only Mapped Prop Context
                If pnlFoder.Visible = True Then
                    strFileName = PropProf.SetMappedFileName("", "", "", Nothing)
                    If strFileName <> "" Then
                        txtName.Text = strFileName
                    End If
                    strDesc = PropProf.SetMappedFileDesc("", "", Nothing)
                    If strDesc <> "" Then
                        txtDesc.Text = strDesc
                    End If
                    strNote = PropProf.SetMappedDocNotes("", "", Nothing)
                    If strNote <> "" Then
                        txtNotes.Text = strNote
                    End If
                    SETLOCKED_FILENAMEDESCNOTE()
                ElseIf pnlFolderCSV.Visible = True Then
                    strDesc = PropProf.SetMappedFileDesc("", "", Nothing)
                    If strDesc <> "" Then
                        txtDescCSV.Text = strDesc
                    End If
                    strNote = PropProf.SetMappedDocNotes("", txtNotesCSV.Text.Trim, Nothing)
                    If strNote <> "" Then
                        txtNotesCSV.Text = strNote
                    End If
                    SETLOCKED_FILENAMEDESCNOTE()
                End If
                'End Update Only Mapped Prop Context
            Else
                SETLOCKED_FILENAMEDESCNOTE()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkpProfile_EditValueChanged(sender As Object, e As EventArgs) Handles lkpProfile.EditValueChanged
        Dim drr() As DataRow
        Try
            ' The property grid is reloaded with the defaults of the newly chosen profile before
            ' the tooltip is looked up.
            getGridPropDefault(lkpProfile.EditValue)
            Dim profName As DataTable = lkpProfile.Properties.DataSource
            If strProfId IsNot Nothing Then
                ' The tooltip shows the name of the row in the lookup's data source whose
                ' PROFILEID equals strProfId. If no row matches, the previous tooltip stays.
                drr = profName.Select("PROFILEID='" & strProfId & "'")
                If drr.Length > 0 Then
                    lkpProfile.ToolTip = drr(0).Item("PROFILENAME")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The form holds one shared combo editor, and a new one replaces it each time a value cell
    ''' starts editing.
    ''' </summary>
    Private WithEvents lkpMappedProps As RepositoryItemComboBox
    ''' <summary>
    ''' Swaps the editor for PROPERTYVALUE cells so that the user picks one of dtt's column captions
    ''' instead of typing a value.
    ''' </summary>
    Private Sub gvProfile_CustomRowCellEditForEditing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProfile.CustomRowCellEditForEditing
        Try
            Dim view As GridView = CType(sender, GridView)
            'Default Properties
            If e.Column.FieldName = "PROPERTYVALUE" Then
                ' The data type is upper-cased with the Cl_En culture before comparing. For
                ' example, "Date" becomes "DATE" and gets the combo, while any type outside these
                ' five keeps the grid's default editor.
                If view.GetRowCellValue(e.RowHandle, view.Columns("DATATYPE")).ToString.ToUpper(Cl_En) = "TEXT" OrElse view.GetRowCellValue(e.RowHandle, view.Columns("DATATYPE")).ToString.ToUpper(Cl_En) = "NUMERIC" OrElse view.GetRowCellValue(e.RowHandle, view.Columns("DATATYPE")).ToString.ToUpper(Cl_En) = "DATE" OrElse view.GetRowCellValue(e.RowHandle, view.Columns("DATATYPE")).ToString.ToUpper(Cl_En) = "STATIC" OrElse view.GetRowCellValue(e.RowHandle, view.Columns("DATATYPE")).ToString.ToUpper(Cl_En) = "USERGROUP" Then
                    lkpMappedProps = New RepositoryItemComboBox
                    ' Captions are added in dtt's column order, so the list always matches the
                    ' current columns of dtt.
                    For i = 0 To dtt.Columns.Count - 1
                        lkpMappedProps.Items.Add(dtt.Columns(i).Caption.ToString)
                    Next
                    gvProfile.Invalidate()
                    gvProfile.UpdateCurrentRow()

                    ' Turning off typing limits the entry to the listed captions, and allowing
                    ' null input lets the user clear a chosen mapping.
                    lkpMappedProps.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                    lkpMappedProps.AllowNullInput = DevExpress.Utils.DefaultBoolean.True
                    e.RepositoryItem = lkpMappedProps
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


End Class
