Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

''' <summary>
''' The PDF editor's own stamps (PDFSTAMP rows that are not standard ones: the Dynamic menu): each
''' is listed; one is added with its text, colour and whether the user's name, the date and the
''' time go with it, or the listed one is deleted. The dialog closes with OK when the stamps were
''' changed, so the editor builds its stamp menu again. Written from its caller, the PDF editor's
''' stamp menu (Customize).
''' </summary>
Public Class frmPdfCustomStamp
    Inherits XtraForm

    Friend ReadOnly lstStamps As New ListBoxControl
    Friend ReadOnly txtText As New TextEdit
    Friend ReadOnly rdoColor As New RadioGroup
    Friend ReadOnly chkUser As New CheckEdit
    Friend ReadOnly chkDate As New CheckEdit
    Friend ReadOnly chkTime As New CheckEdit
    Friend ReadOnly btnAdd As New SimpleButton
    Friend ReadOnly btnDelete As New SimpleButton
    Private ReadOnly btnClose As New SimpleButton
    Private blnChanged As Boolean

    Public Sub New()
        Text = strDVTitleClient & " - Stamps"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 300)
        lstStamps.SetBounds(12, 12, 200, 240)
        Dim lblText As New LabelControl With {.Text = "Stamp text:"}
        lblText.SetBounds(224, 12, 184, 16)
        txtText.SetBounds(224, 30, 184, 20)
        txtText.Properties.MaxLength = 255
        rdoColor.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "Red"), New RadioGroupItem(1, "Green"), New RadioGroupItem(2, "Blue")})
        rdoColor.SetBounds(224, 58, 184, 70)
        rdoColor.SelectedIndex = 0
        chkUser.Text = "Add the user's name"
        chkUser.SetBounds(224, 134, 184, 20)
        chkDate.Text = "Add the date"
        chkDate.SetBounds(224, 156, 184, 20)
        chkTime.Text = "Add the time"
        chkTime.SetBounds(224, 178, 184, 20)
        btnAdd.Text = "Add"
        btnAdd.SetBounds(224, 210, 88, 24)
        btnDelete.Text = "Delete"
        btnDelete.SetBounds(12, 262, 88, 24)
        btnClose.Text = "Close"
        btnClose.SetBounds(333, 262, 75, 24)
        Controls.AddRange(New Control() {lstStamps, lblText, txtText, rdoColor, chkUser, chkDate, chkTime, btnAdd, btnDelete, btnClose})
        CancelButton = btnClose
        AddHandler Load, Sub() FillStamps()
        AddHandler btnAdd.Click, AddressOf btnAdd_Click
        AddHandler btnDelete.Click, AddressOf btnDelete_Click
        AddHandler btnClose.Click, Sub()
                                       DialogResult = If(blnChanged, DialogResult.OK, DialogResult.Cancel)
                                       Close()
                                   End Sub
    End Sub

    Private Class StampItem
        Public ID As Integer
        Public Caption As String
        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    Private Sub FillStamps()
        Try
            lstStamps.Items.Clear()
            Dim dt As DataTable = objDB.cmdDataTable("SELECT STAMPID, STAMPTEXT, STAMPCOLOR, USEUSER, USEDATE, USETIME FROM PDFSTAMP WHERE ISSYSTEM=0 ORDER BY STAMPID", New ArrayList, New ArrayList)
            Dim colours() As String = {"red", "green", "blue"}
            For Each dr As DataRow In dt.Rows
                Dim strWith As New List(Of String)
                If CBool(dr("USEUSER")) Then strWith.Add("user")
                If CBool(dr("USEDATE")) Then strWith.Add("date")
                If CBool(dr("USETIME")) Then strWith.Add("time")
                Dim intColour As Integer = CInt(dr("STAMPCOLOR"))
                lstStamps.Items.Add(New StampItem With {.ID = CInt(dr("STAMPID")),
                                    .Caption = dr("STAMPTEXT").ToString & " (" & If(intColour >= 0 AndAlso intColour <= 2, colours(intColour), "") & If(strWith.Count > 0, ", " & String.Join(", ", strWith), "") & ")"})
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Friend Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If txtText.Text.Trim = "" Then
                txtText.Focus()
                Exit Sub
            End If
            objDB.cmdExecuteNonQuery("INSERT INTO PDFSTAMP (STAMPTEXT, STAMPCOLOR, USEUSER, USEDATE, USETIME, ISSYSTEM) VALUES (@TEXT, @COLOR, @USER, @DATE, @TIME, 0)",
                                     New ArrayList From {"TEXT", "COLOR", "USER", "DATE", "TIME"},
                                     New ArrayList From {txtText.Text.Trim, rdoColor.SelectedIndex, If(chkUser.Checked, 1, 0), If(chkDate.Checked, 1, 0), If(chkTime.Checked, 1, 0)})
            blnChanged = True
            txtText.Text = ""
            FillStamps()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Friend Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim item As StampItem = TryCast(lstStamps.SelectedItem, StampItem)
            If item Is Nothing Then Exit Sub
            objDB.cmdExecuteNonQuery("DELETE FROM PDFSTAMP WHERE STAMPID=@ID AND ISSYSTEM=0", New ArrayList From {"ID"}, New ArrayList From {item.ID})
            blnChanged = True
            FillStamps()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
