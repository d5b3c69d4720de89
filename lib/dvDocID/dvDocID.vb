Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

''' <summary>
''' The document ID a cabinet gives its documents: a prefix, then a number of a set number of
''' digits from the global counter every cabinet shares or from the cabinet's own (local) counter,
''' e.g. "INV-" and 5 digits give INV-00042. DocID is the format kept with the cabinet, e.g.
''' "INV-&lt;&lt;GLOBAL:5&gt;&gt;", "&lt;&lt;BLANK&gt;&gt;" when the cabinet has none and
''' "&lt;&lt;FALSE&gt;&gt;" when the prefix cannot be used; StartingAt is where a local counter
''' starts. GETGLOBAL_LOCALCOUNTER shows the last number a counter gave (DOCIDCOUNTER).
''' </summary>
Public Class dvDocID
    Inherits XtraUserControl

    Private Const MAX_PREFIX As Integer = 40

    Private WithEvents chkDocID As New CheckEdit With {.Text = "Give documents an ID"}
    Private ReadOnly txtPrefix As New TextEdit
    Private ReadOnly spnDigits As New SpinEdit
    Private WithEvents rdoCounter As New RadioGroup
    Private ReadOnly spnStart As New SpinEdit
    Private ReadOnly lblCounter As New LabelControl

    ''' <summary>The cabinet the ID is for ("" while it is being made).</summary>
    Public Property CabID As String
    Public Property ConString As String
    ''' <summary>True while a new cabinet is made, False when one is edited.</summary>
    Public Property EditNewMode As Boolean = True

    Public Sub New()
        spnDigits.Properties.MinValue = 1
        spnDigits.Properties.MaxValue = 10
        spnDigits.Value = 5
        spnStart.Properties.MinValue = 1
        spnStart.Properties.MaxValue = Integer.MaxValue
        spnStart.Value = 1
        rdoCounter.Properties.Items.Add(New RadioGroupItem("GLOBAL", "Global counter"))
        rdoCounter.Properties.Items.Add(New RadioGroupItem("LOCAL", "Cabinet's own counter"))
        rdoCounter.SelectedIndex = 0
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For Each row As Object() In {New Object() {"", chkDocID}, New Object() {"Prefix", txtPrefix}, New Object() {"Digits", spnDigits},
                                      New Object() {"Counter", rdoCounter}, New Object() {"Starting at", spnStart}, New Object() {"", lblCounter}}
            tbl.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            tbl.Controls.Add(New Label With {.Text = CStr(row(0)), .AutoSize = True, .Anchor = AnchorStyles.Left})
            Dim ctl As Control = CType(row(1), Control)
            ctl.Dock = DockStyle.Fill
            tbl.Controls.Add(ctl)
        Next
        rdoCounter.MinimumSize = New Size(0, 46)
        Controls.Add(tbl)
        Size = New Size(380, 200)
        EnableInputs()
    End Sub

    Private Sub EnableInputs()
        txtPrefix.Enabled = chkDocID.Checked
        spnDigits.Enabled = chkDocID.Checked
        rdoCounter.Enabled = chkDocID.Checked
        spnStart.Enabled = chkDocID.Checked AndAlso rdoCounter.SelectedIndex = 1
    End Sub

    Private Sub chkDocID_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDocID.CheckedChanged
        EnableInputs()
    End Sub

    Private Sub rdoCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoCounter.SelectedIndexChanged
        EnableInputs()
    End Sub

    ''' <summary>The format kept with the cabinet, &lt;&lt;BLANK&gt;&gt; or &lt;&lt;FALSE&gt;&gt;.</summary>
    Public ReadOnly Property DocID As String
        Get
            If Not chkDocID.Checked Then Return "<<BLANK>>"
            Dim strPrefix As String = txtPrefix.Text.Trim
            If strPrefix.Length > MAX_PREFIX OrElse strPrefix.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 OrElse strPrefix.Contains("<") OrElse strPrefix.Contains(">") Then
                Return "<<FALSE>>"
            End If
            Return strPrefix & "<<" & If(rdoCounter.SelectedIndex = 1, "LOCAL", "GLOBAL") & ":" & CInt(spnDigits.Value) & ">>"
        End Get
    End Property

    ''' <summary>The first number of a local counter; "" with the global one.</summary>
    Public ReadOnly Property StartingAt As String
        Get
            If Not chkDocID.Checked OrElse rdoCounter.SelectedIndex <> 1 Then Return ""
            Return CInt(spnStart.Value).ToString
        End Get
    End Property

    ''' <summary>Shows the last number the counter of strFolderID gave (FD99999999: the global counter).</summary>
    Public Sub GETGLOBAL_LOCALCOUNTER(ByVal strFolderID As String)
        Try
            Using db As New ParamDatabase(If(String.IsNullOrEmpty(ConString), DVCommon.ModMain.connectionString, ConString))
                Dim counter As Object = db.Value("SELECT COUNTER FROM DOCIDCOUNTER WHERE FOLDERID = @FOLDERID", "@FOLDERID", strFolderID)
                Dim intLast As Integer = If(counter Is Nothing, 0, CInt(counter))
                lblCounter.Text = If(strFolderID = "FD99999999", "Global counter: ", "Counter: ") & "last number " & intLast
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
