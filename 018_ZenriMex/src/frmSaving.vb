Imports DVCommon

Public Class frmSaving
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub frmSaving_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'Position the toast at the right bottom corner
            Dim rWorkingArea As Rectangle = System.Windows.Forms.Screen.FromControl(Me).WorkingArea
            ' The offsets keep the toast clear of the screen edge; for example, a 1920x1040
            ' working area and a 225x45 form give (1645, 955).
            Me.Location = New System.Drawing.Point(rWorkingArea.Right - Me.Width - 50, rWorkingArea.Bottom - Me.Height - 40)

            'Set the border radius
            Dim gPath As New System.Drawing.Drawing2D.GraphicsPath()
            Dim nRadius As Integer = 15
            ' Each corner arc has a 15x15 bounding box, so the rounding radius is 7.5 pixels; the
            ' arcs go clockwise from top-left to form one outline.
            gPath.AddArc(0, 0, nRadius, nRadius, 180, 90)
            gPath.AddArc(Me.Width - nRadius, 0, nRadius, nRadius, 270, 90)
            gPath.AddArc(Me.Width - nRadius, Me.Height - nRadius, nRadius, nRadius, 0, 90)
            gPath.AddArc(0, Me.Height - nRadius, nRadius, nRadius, 90, 90)
            gPath.CloseFigure()
            Me.Region = New System.Drawing.Region(gPath)
            gPath.Dispose()

            'Hide the form from the taskbar
            Me.ShowInTaskbar = False

            'Set the opacity
            Me.Opacity = 0.75

            'Keep form on top of the other windows
            Me.TopMost = True

            'Make borderstyle to none
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Catch ex As Exception
            WriteLogError(LogLocation.ClientLog, ex)
        End Try

    End Sub
End Class
