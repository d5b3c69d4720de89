Imports DevExpress.XtraEditors

''' <summary>
''' Adds a contact to the address book or edits one (EMAILCOLLECTION): name, e-mail address,
''' company, and whether only its owner sees it (VISIBILITY 1) or everyone (0).
''' </summary>
Public Class FrmEmailCollection
    Inherits XtraForm

    Public Enum mode
        ADD
        EDIT
    End Enum

    Private ReadOnly frmMode As mode
    Private ReadOnly intID As Integer
    Friend WithEvents txtName As New TextEdit
    Friend WithEvents txtEmail As New TextEdit
    Friend WithEvents txtCompany As New TextEdit
    Friend WithEvents chkPrivate As New CheckEdit
    Friend WithEvents cmdSave As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton

    Public Sub New()
        Me.New(mode.ADD, 0)
    End Sub

    Public Sub New(ByVal frmMode As mode, ByVal intID As Integer)
        Me.frmMode = frmMode
        Me.intID = intID
        Text = "Contact"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(400, 150)
        Dim y As Integer = 10
        For Each pair As KeyValuePair(Of String, TextEdit) In {New KeyValuePair(Of String, TextEdit)("Name:", txtName), New KeyValuePair(Of String, TextEdit)("E-mail:", txtEmail), New KeyValuePair(Of String, TextEdit)("Company:", txtCompany)}
            Dim lbl As New LabelControl With {.Text = pair.Key}
            lbl.SetBounds(10, y + 3, 80, 16)
            pair.Value.SetBounds(95, y, 295, 20)
            Controls.Add(lbl)
            Controls.Add(pair.Value)
            y += 26
        Next
        chkPrivate.Text = "Private (only I see it)"
        chkPrivate.SetBounds(93, y, 250, 19)
        cmdSave.Text = "&Save"
        cmdSave.SetBounds(210, 115, 85, 25)
        cmdCancel.Text = "&Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(305, 115, 85, 25)
        Controls.AddRange(New Control() {chkPrivate, cmdSave, cmdCancel})
        AcceptButton = cmdSave
        CancelButton = cmdCancel
    End Sub

    Private Sub FrmEmailCollection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
            If frmMode = mode.EDIT Then
                Dim dt As DataTable = objDB.cmdDataTable("SELECT ENAME, EMAILID, COMPNAME, VISIBILITY FROM EMAILCOLLECTION WHERE ID = @ID", New ArrayList From {"ID"}, New ArrayList From {intID})
                If dt.Rows.Count > 0 Then
                    txtName.Text = dt.Rows(0)("ENAME").ToString
                    txtEmail.Text = dt.Rows(0)("EMAILID").ToString
                    txtCompany.Text = dt.Rows(0)("COMPNAME").ToString
                    chkPrivate.Checked = Not IsDBNull(dt.Rows(0)("VISIBILITY")) AndAlso CBool(dt.Rows(0)("VISIBILITY"))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            If txtEmail.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("A234"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmail.Focus()
                Exit Sub
            End If
            If Not IsValidEmailAddress(txtEmail.Text.Trim) Then
                XtraMessageBox.Show(Me, Message("A294"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmail.Focus()
                Exit Sub
            End If
            Dim names As New ArrayList From {"ENAME", "EMAILID", "COMPNAME", "VISIBILITY", "USERID"}
            Dim values As New ArrayList From {txtName.Text.Trim, txtEmail.Text.Trim, txtCompany.Text.Trim, If(chkPrivate.Checked, 1, 0), strUserId}
            If frmMode = mode.EDIT Then
                names.Add("ID") : values.Add(intID)
                objDB.cmdExecuteNonQuery("UPDATE EMAILCOLLECTION SET ENAME = @ENAME, EMAILID = @EMAILID, COMPNAME = @COMPNAME, VISIBILITY = @VISIBILITY WHERE ID = @ID AND (USERID = @USERID OR VISIBILITY = 0)", names, values)
            Else
                objDB.cmdExecuteNonQuery("INSERT INTO EMAILCOLLECTION (ENAME, EMAILID, COMPNAME, VISIBILITY, USERID) VALUES (@ENAME, @EMAILID, @COMPNAME, @VISIBILITY, @USERID)", names, values)
            End If
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
