''' <summary>
''' Creates (no arguments) or edits (mode 1, property id) an index field: its name, description and
''' kind (rdgprop: 0 a data type from cmbData, 1 Static, 2 a dynamic list from cmbDynamic, 3
''' External), saved in PROPERTIES. strPropFinal is the name saved.
''' </summary>
Public Class frmAddProperties
    Inherits DevExpress.XtraEditors.XtraForm

    Public strPropFinal As String = ""
    Private ReadOnly strPropId As String
    Friend WithEvents txtProperty As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesc As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents rdgprop As New DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmbData As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbDynamic As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnSave As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton

    Public Sub New()
        Me.New(0, Nothing)
    End Sub

    Public Sub New(ByVal intMode As Integer, ByVal propId As Object)
        strPropId = If(intMode = 1 AndAlso propId IsNot Nothing, CStr(propId), Nothing)
        Controls.Add(New Label With {.Text = "Name:", .Location = New Point(12, 15), .Size = New Size(90, 20)})
        Controls.Add(New Label With {.Text = "Description:", .Location = New Point(12, 45), .Size = New Size(90, 20)})
        txtProperty.Location = New Point(105, 12) : txtProperty.Size = New Size(250, 22) : txtProperty.Name = "txtProperty"
        txtDesc.Location = New Point(105, 42) : txtDesc.Size = New Size(250, 22) : txtDesc.Name = "txtDesc"
        Dim arrKinds() As String = {"Data type", "Static", "Dynamic list", "External"}
        For i As Integer = 0 To arrKinds.Length - 1
            rdgprop.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(i, arrKinds(i)))
        Next
        rdgprop.Location = New Point(12, 75) : rdgprop.Size = New Size(343, 30)
        cmbData.Properties.Items.AddRange(New Object() {"Text", "Number", "Date", "Currency", "Yes/No"})
        cmbData.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        cmbData.Location = New Point(105, 112) : cmbData.Size = New Size(250, 22)
        cmbDynamic.Properties.Items.AddRange(New Object() {"Users", "Groups", "Profiles"})
        cmbDynamic.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        cmbDynamic.Location = New Point(105, 140) : cmbDynamic.Size = New Size(250, 22)
        Controls.Add(New Label With {.Text = "Data type:", .Location = New Point(12, 115), .Size = New Size(90, 20)})
        Controls.Add(New Label With {.Text = "List:", .Location = New Point(12, 143), .Size = New Size(90, 20)})
        btnSave.Text = "Save" : btnSave.Location = New Point(199, 175) : btnSave.Size = New Size(75, 26)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(280, 175) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {txtProperty, txtDesc, rdgprop, cmbData, cmbDynamic, btnSave, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(370, 212)
        rdgprop.SelectedIndex = 0
        cmbData.SelectedIndex = 0
        If strPropId IsNot Nothing Then
            Dim dt As DataTable = objDB.storeProcedureDataTable("GETPROPERTY", New ArrayList From {"PROPERTYID"}, New ArrayList From {strPropId})
            If dt.Rows.Count > 0 Then
                txtProperty.Text = CStr(dt.Rows(0)("PROPERTYNAME"))
                txtDesc.Text = If(IsDBNull(dt.Rows(0)("PROPERTYDESC")), "", CStr(dt.Rows(0)("PROPERTYDESC")))
                Dim strType As String = If(IsDBNull(dt.Rows(0)("DATATYPE")), "", CStr(dt.Rows(0)("DATATYPE")))
                If strType = "Static" Then
                    rdgprop.SelectedIndex = 1
                ElseIf strType = "External" Then
                    rdgprop.SelectedIndex = 3
                ElseIf cmbDynamic.Properties.Items.Contains(strType) Then
                    rdgprop.SelectedIndex = 2
                    cmbDynamic.EditValue = strType
                Else
                    cmbData.EditValue = strType
                End If
            End If
        End If
    End Sub

    Private Sub rdgprop_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdgprop.SelectedIndexChanged
        cmbData.Enabled = rdgprop.SelectedIndex = 0
        cmbDynamic.Enabled = rdgprop.SelectedIndex = 2
        If rdgprop.SelectedIndex = 2 AndAlso cmbDynamic.SelectedIndex < 0 Then cmbDynamic.SelectedIndex = 0
    End Sub

    ''' <summary>The kind as stored in DATATYPE.</summary>
    Private Function DataType() As String
        Select Case rdgprop.SelectedIndex
            Case 0 : Return cmbData.Text.Trim
            Case 1 : Return "Static"
            Case 3 : Return "External"
            Case Else : Return CStr(cmbDynamic.EditValue)
        End Select
    End Function

    ''' <summary>Saves the field: a name must be given and be unused by any other field.</summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Dim strName As String = txtProperty.Text.Trim
            If strName = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("PP1"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtProperty.Focus()
                Exit Sub
            End If
            Dim arrNames As New ArrayList From {"PROPERTYID", "PROPERTYNAME", "PROPERTYDESC", "DATATYPE"}
            Dim arrValues As New ArrayList From {If(strPropId, ""), strName, txtDesc.Text.Trim, DataType()}
            Dim dtResult As DataTable = objDB.storeProcedureDataTable("SAVEPROPERTY", arrNames, arrValues)
            If dtResult.Rows.Count = 0 OrElse CStr(dtResult.Rows(0)("RESULT")) = "-1" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("PP2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtProperty.Focus()
                Exit Sub
            End If
            strPropFinal = strName
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
