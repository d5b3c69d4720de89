' A modal dialog for choosing a page number from 1 up to a page count given to its constructor,
' closing with OK or Cancel through DialogResult. On load it bounds the spinner and appends the
' count to a localized label. The form does not hand back the page itself; the chosen value stays
' in spnpgno.
Imports DVCommon
Public Class FrmPDFGoTo
    Private resources As New System.ComponentModel.ComponentResourceManager(GetType(FrmPDFGoTo))
    ''' <summary>
    ''' Page count from the second constructor; it stays 0 when the parameterless constructor is
    ''' used.
    ''' </summary>
    Dim ipgno As Integer
#Region " Windows Form Designer generated code "
    Private Sub FrmPDFGoTo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    Public Sub New(ipg As Integer)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        ipgno = ipg
    End Sub
#End Region
    Private Sub FrmPDFGoTo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            MainModule.LoadApplicationIcon(Me)

            ' Bounds the spinner to 1..ipgno, so a count of 12 allows pages 1 through 12.
            spnpgno.Properties.MinValue = 1
            spnpgno.Properties.MaxValue = ipgno
            ' Takes the label text from this form's resource file and appends the count, giving
            ' the resource text, a space, then 12.
            Label2.Text = Me.resources.GetString("Label2.Text") & " " & ipgno
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        Try
            ' Setting DialogResult before closing lets a ShowDialog caller tell OK apart from
            ' Cancel.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
