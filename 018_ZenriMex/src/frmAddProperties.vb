Imports DevExpress.XtraEditors

''' <summary>
''' Creates an index (PROPERTIES) or edits one: its name (unique), description, data type (Text,
''' Numeric, Date or Static, a list whose values are kept in PROPERTYVALUE) and whether folders
''' pass it on to what they hold. strPropFinal is the saved name.
''' </summary>
Public Class frmAddProperties
    Inherits XtraForm

    Public strPropFinal As String = ""
    Private ReadOnly strPropertyID As String
    Friend WithEvents txtName As New TextEdit
    Friend WithEvents txtDesc As New TextEdit
    Friend WithEvents cmbType As New ComboBoxEdit
    Friend WithEvents chkInherited As New CheckEdit
    Friend WithEvents memValues As New MemoEdit
    Friend WithEvents lblValues As New LabelControl
    Friend WithEvents cmdSave As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton

    ''' <summary>A new index.</summary>
    Public Sub New()
        Me.New(0, "")
    End Sub

    ''' <summary>intMode 1 edits the index strPropertyID.</summary>
    Public Sub New(ByVal intMode As Integer, ByVal strPropertyID As String)
        Me.strPropertyID = If(intMode = 1, If(strPropertyID, ""), "")
        Text = "Index"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 300)
        Dim y As Integer = 10
        For Each pair As KeyValuePair(Of String, Control) In {New KeyValuePair(Of String, Control)("Name:", txtName), New KeyValuePair(Of String, Control)("Description:", txtDesc), New KeyValuePair(Of String, Control)("Data type:", cmbType)}
            Dim lbl As New LabelControl With {.Text = pair.Key}
            lbl.SetBounds(10, y + 3, 90, 16)
            pair.Value.SetBounds(105, y, 305, 20)
            Controls.Add(lbl)
            Controls.Add(pair.Value)
            y += 26
        Next
        cmbType.Properties.Items.AddRange(New Object() {"Text", "Numeric", "Date", "Static"})
        cmbType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        cmbType.SelectedIndex = 0
        chkInherited.Text = "Folders pass the value on to what they hold"
        chkInherited.SetBounds(103, y, 300, 19)
        lblValues.Text = "List values (one a line):"
        lblValues.SetBounds(10, y + 26, 300, 16)
        memValues.SetBounds(10, y + 46, 400, 100)
        cmdSave.Text = "&Save"
        cmdSave.SetBounds(230, 265, 85, 25)
        cmdCancel.Text = "&Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(325, 265, 85, 25)
        Controls.AddRange(New Control() {chkInherited, lblValues, memValues, cmdSave, cmdCancel})
        AcceptButton = cmdSave
        CancelButton = cmdCancel
    End Sub

    Private Sub frmAddProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            If strPropertyID <> "" Then
                Dim dt As DataTable = objDB.cmdDataTable("SELECT PROPERTYNAME, PROPERTYDESC, DATATYPE, INHERITED FROM PROPERTIES WHERE PROPERTYID = @ID", New ArrayList From {"ID"}, New ArrayList From {strPropertyID})
                If dt.Rows.Count > 0 Then
                    txtName.Text = dt.Rows(0)("PROPERTYNAME").ToString
                    txtDesc.Text = dt.Rows(0)("PROPERTYDESC").ToString
                    Dim intType As Integer = cmbType.Properties.Items.IndexOf(dt.Rows(0)("DATATYPE").ToString)
                    For i As Integer = 0 To cmbType.Properties.Items.Count - 1
                        If String.Equals(cmbType.Properties.Items(i).ToString, dt.Rows(0)("DATATYPE").ToString, StringComparison.OrdinalIgnoreCase) Then intType = i
                    Next
                    cmbType.SelectedIndex = Math.Max(intType, 0)
                    chkInherited.Checked = Not IsDBNull(dt.Rows(0)("INHERITED")) AndAlso CBool(dt.Rows(0)("INHERITED"))
                End If
                Dim values As New List(Of String)
                For Each dr As DataRow In objDB.cmdDataTable("SELECT PROPERTYVALUE FROM PROPERTYVALUE WHERE PROPERTYID = @ID ORDER BY PID", New ArrayList From {"ID"}, New ArrayList From {strPropertyID}).Rows
                    values.Add(dr(0).ToString)
                Next
                memValues.Text = String.Join(vbCrLf, values)
            End If
            cmbType_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Only a Static index has list values.</summary>
    Private Sub cmbType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbType.SelectedIndexChanged
        memValues.Enabled = cmbType.Text = "Static"
        lblValues.Enabled = memValues.Enabled
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim blnOwnTran As Boolean = False
        Try
            Dim strName As String = txtName.Text.Trim
            If strName = "" Then
                XtraMessageBox.Show(Me, Message("A260") & " name.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtName.Focus()
                Exit Sub
            End If
            If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM PROPERTIES WHERE UPPER(PROPERTYNAME) = @NAME AND PROPERTYID <> @ID",
                    New ArrayList From {"NAME", "ID"}, New ArrayList From {strName.ToUpper(Cl_En), strPropertyID})) > 0 Then
                XtraMessageBox.Show(Me, strName & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtName.Focus()
                Exit Sub
            End If
            blnOwnTran = Not objDB.blnTran
            If blnOwnTran Then objDB.BeginTran()
            Dim strID As String = strPropertyID
            Dim values As New ArrayList From {strName, txtDesc.Text.Trim, cmbType.Text, If(chkInherited.Checked, 1, 0)}
            Dim names As New ArrayList From {"NAME", "DESC", "TYPE", "INHERITED", "ID"}
            If strID = "" Then
                strID = GETMAXNO("PROPERTIES", "PR", 10)
                values.Add(strID)
                objDB.cmdExecuteNonQuery("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, PROPERTYDESC, DATATYPE, INHERITED, PROPERTYFLAG) VALUES (@ID, @NAME, @DESC, @TYPE, @INHERITED, 0)", names, values)
            Else
                values.Add(strID)
                objDB.cmdExecuteNonQuery("UPDATE PROPERTIES SET PROPERTYNAME = @NAME, PROPERTYDESC = @DESC, DATATYPE = @TYPE, INHERITED = @INHERITED WHERE PROPERTYID = @ID", names, values)
            End If
            objDB.cmdExecuteNonQuery("DELETE FROM PROPERTYVALUE WHERE PROPERTYID = @ID", New ArrayList From {"ID"}, New ArrayList From {strID})
            If cmbType.Text = "Static" Then
                Dim intPid As Integer = 1
                For Each strValue As String In memValues.Text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    If strValue.Trim = "" Then Continue For
                    objDB.cmdExecuteNonQuery("INSERT INTO PROPERTYVALUE (PID, PROPERTYID, PROPERTYVALUE) VALUES (@PID, @ID, @VALUE)",
                        New ArrayList From {"PID", "ID", "VALUE"}, New ArrayList From {intPid, strID, strValue.Trim})
                    intPid += 1
                Next
            End If
            If blnOwnTran Then objDB.CommitTran()
            strPropFinal = strName
            LastUpdatedID = strID
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            If blnOwnTran Then objDB.RollbackTran()
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
