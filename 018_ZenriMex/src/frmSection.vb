' Dialog for entering or editing a section's name, description and color. The constructor fills
' the color combo, loads the current values and keeps the original name and the table of existing
' sections. The OK handler rejects a blank name or a new name already in the SECTIONNAME column,
' then closes with OK. Cancel closes with Cancel.
Imports DVCommon.ModMain
Public Class frmSection
    Inherits DevExpress.XtraEditors.XtraForm
    Dim imgSectionColor As New System.Windows.Forms.ImageList

    Private Sub frmSection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Public Sub New(ByVal secName As String, ByVal secDesc As String, ByVal secColor As Integer, ByVal secOrd As Short, ByVal dtSection As DataTable)
        MyBase.New()

        InitializeComponent()

        FillSectionColor(colorSection, imgSectionColor)


        txtSection.Text = secName
        existSection = secName

        txtSectionDesc.Text = secDesc

        existColor = secColor
        ' The order only sets an initial selection; the loop below overrides it when a combo
        ' item's value equals secColor, e.g. secOrd 2 but color matching item 5 gives index 5.
        colorSection.SelectedIndex = secOrd

        dtSec = dtSection

        Dim i As Short
        For i = 0 To colorSection.Properties.Items.Count - 1
            If secColor = colorSection.Properties.Items(i).Value Then
                colorSection.SelectedIndex = i
                Exit For
            End If
        Next

    End Sub

    Dim dtSec As DataTable

    Dim existSection As String
    Dim existColor As Integer

    Private Sub btnAddSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSection.Click
        Try

            ' Trim means a name of only spaces counts as blank.
            If txtSection.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A251"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtSection.Focus()
                Exit Sub
            End If

            For i As Short = 0 To dtSec.Rows.Count - 1
                ' Duplicates are only checked when the name differs from the original, ignoring
                ' case with Cl_En rules, so renaming "abc" to "ABC" passes even though "abc" is in
                ' the table.
                If existSection.ToUpper(Cl_En) <> txtSection.Text.Trim.ToUpper(Cl_En) Then

                    If txtSection.Text.Trim.ToUpper(Cl_En) = dtSec.Rows(i)("SECTIONNAME").ToString.ToUpper(Cl_En) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Me, My.Resources.Resources.Section_Cap_Name & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtSection.Focus()
                        Exit Sub
                    End If
                End If
            Next

            ' Reached only after every row passes; an empty table adds no checks.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            ' Errors are logged and leave the dialog open without a result.
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdSecCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSecCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
