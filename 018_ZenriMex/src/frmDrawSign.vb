' Lets the user draw initials and a signature with the mouse on two picture boxes, then closes
' through the dialog result. Each box has its own edit flag, drawn flag and last-point field.
' Mouse down starts a stroke and marks the box as drawn. Mouse move draws a 2-pixel line from the
' last point to the cursor in the colour picked in rdgPens, and mouse up ends the stroke. Save
' returns OK only after both boxes have been drawn in since the form opened or since the last
' clear or colour change. Clearing or changing colour resets the images and flags.
Imports DevExpress.XtraEditors
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DVCommon
Public Class frmDrawSign
    ''' <summary>
    ''' Edit flags: while True, mouse down and move on the matching box draw; they are False when
    ''' existing images are passed to the constructor.
    ''' </summary>
    Dim blnedit_ini As Boolean = False
    Dim blnedit_sig As Boolean = False
    ''' <summary>
    ''' Drawn flags: set on mouse down in an editable box, checked by Save, and reset by the clear
    ''' links and by a pen colour change.
    ''' </summary>
    Dim blnsigndrawn As Boolean = False
    Dim blninidrawn As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' An empty form opens ready to draw in both boxes.
        blnedit_ini = True
        blnedit_sig = True
    End Sub
    Public Sub New(ByVal picini As Image, ByVal picsig As Image)
        InitializeComponent()
        Me.picInitials.Image = picini
        Me.picSignature.Image = picsig
        ' Supplied images cannot be drawn on, and because the drawn flags stay False, Save refuses
        ' until the user clears and redraws both boxes.
        blnedit_ini = False
        blnedit_sig = False
    End Sub

    Private Sub frmDrawSign_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Last point of the current initials stroke; Nothing between strokes, so moving the mouse
    ''' without a pressed button draws nothing.
    ''' </summary>
    Dim _Previous As Point?

    Private Sub picInitials_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picInitials.MouseDown
        Try
            If blnedit_ini Then
                blninidrawn = True
                _Previous = e.Location

                ' Calling the move handler at once creates the bitmap if the box has none and
                ' draws from the press point to itself.
                picInitials_MouseMove(sender, e)
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub

    Private Sub picInitials_MouseMove(sender As Object, e As MouseEventArgs) Handles picInitials.MouseMove
        If blnedit_ini Then
            If _Previous.HasValue Then
                ' The bitmap is made at the control's size when the first stroke starts, so points
                ' beyond its edges fall outside the image.
                If picInitials.Image Is Nothing Then
                    Dim bmp As New Bitmap(picInitials.Width, picInitials.Height)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.Transparent)
                    End Using
                    picInitials.Image = bmp
                End If
                Using g As Graphics = Graphics.FromImage(picInitials.Image)
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.PixelOffsetMode = PixelOffsetMode.HighQuality


                    ' Indexes 0 to 3 map to black, blue, red and green; any other index draws
                    ' nothing but still moves the anchor point below.
                    If Me.rdgPens.SelectedIndex = 0 Then

                        Using pen As New Pen(Color.Black, 2)
                            g.DrawLine(pen, _Previous.Value, e.Location)
                        End Using

                    ElseIf Me.rdgPens.SelectedIndex = 1 Then

                        Using pen As New Pen(Color.Blue, 2)
                            g.DrawLine(pen, _Previous.Value, e.Location)
                        End Using

                    ElseIf Me.rdgPens.SelectedIndex = 2 Then

                        Using pen As New Pen(Color.Red, 2)
                            g.DrawLine(pen, _Previous.Value, e.Location)
                        End Using

                    ElseIf Me.rdgPens.SelectedIndex = 3 Then

                        Using pen As New Pen(Color.Green, 2)
                            g.DrawLine(pen, _Previous.Value, e.Location)
                        End Using

                    End If

                End Using
                ' Drawing straight onto the image does not repaint the control, so it is
                ' invalidated to show the new segment.
                Me.picInitials.Invalidate()
                ' Moving the anchor joins successive moves into a polyline, e.g. moves at (10,10),
                ' (12,11) and (15,13) give two segments.
                _Previous = e.Location

            End If
        End If

    End Sub
    Private Sub picInitials_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picInitials.MouseUp
        ' Clearing the anchor ends the stroke, so the next press does not connect to this one.
        _Previous = Nothing
    End Sub

    ''' <summary>
    ''' Last point of the current signature stroke, used the same way as _Previous but for the
    ''' signature box.
    ''' </summary>
    Dim _Previous_sign As Point?

    Private Sub picSignature_Mousedown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSignature.MouseDown
        If blnedit_sig Then
            blnsigndrawn = True

            _Previous_sign = e.Location
            picSignature_MouseMove(sender, e)
        End If



    End Sub

    Private Sub picSignature_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSignature.MouseMove
        If blnedit_sig Then
            If _Previous_sign.HasValue Then
                ' Same lazy transparent bitmap setup as for the initials.
                If picSignature.Image Is Nothing Then
                    Dim bmp As New Bitmap(picSignature.Width, picSignature.Height)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.Transparent)
                    End Using
                    picSignature.Image = bmp
                End If
                Using g As Graphics = Graphics.FromImage(picSignature.Image)
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.PixelOffsetMode = PixelOffsetMode.HighQuality

                    If Me.rdgPens.SelectedIndex = 0 Then

                        Using pen_new As New Pen(Color.Black, 2)

                            g.DrawLine(pen_new, _Previous_sign.Value, e.Location)
                        End Using
                    ElseIf Me.rdgPens.SelectedIndex = 1 Then

                        Using pen_new As New Pen(Color.Blue, 2)

                            g.DrawLine(pen_new, _Previous_sign.Value, e.Location)
                        End Using
                    ElseIf Me.rdgPens.SelectedIndex = 2 Then

                        Using pen_new As New Pen(Color.Red, 2)

                            g.DrawLine(pen_new, _Previous_sign.Value, e.Location)
                        End Using
                    ElseIf Me.rdgPens.SelectedIndex = 3 Then

                        Using pen_new As New Pen(Color.Green, 2)

                            g.DrawLine(pen_new, _Previous_sign.Value, e.Location)
                        End Using
                    End If
                End Using
                Me.picSignature.Invalidate()
                _Previous_sign = e.Location

            End If
        End If

    End Sub
    Private Sub picSignature_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSignature.MouseUp
        _Previous_sign = Nothing
    End Sub

    ''' <summary>
    ''' Initials are checked first, so when both are missing only the initials prompt appears;
    ''' setting DialogResult closes the form when it is shown modally.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If blninidrawn = False Then

                XtraMessageBox.Show(Me, "Please draw an initial.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf blnsigndrawn = False Then
                XtraMessageBox.Show(Me, "Please draw a signature.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub

    Private Sub hypClearini_Click(sender As Object, e As EventArgs) Handles hypClearInitial.Click
        Try
            ' Removing the image makes the next stroke start on a fresh blank bitmap, and enabling
            ' edit here is how supplied initials become replaceable.
            Me.picInitials.Image = Nothing
            blnedit_ini = True
            blninidrawn = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

    Private Sub hypClearSign_Click(sender As Object, e As EventArgs) Handles hypClearsign.Click
        Try
            ' Same reset as for initials, applied to the signature box only.
            Me.picSignature.Image = Nothing
            blnedit_sig = True
            blnsigndrawn = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        ' Cancel leaves the drawn images in place and only sets the result.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub picSignature_EditValueChanged(sender As Object, e As EventArgs) Handles picSignature.EditValueChanged

    End Sub

    ''' <summary>
    ''' A colour change wipes both boxes and their drawn flags, so each saved drawing uses a single
    ''' pen colour.
    ''' </summary>
    Private Sub rdgPens_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdgPens.SelectedIndexChanged
        Try
            Me.picInitials.Image = Nothing
            blnedit_ini = True
            Me.picSignature.Image = Nothing
            blnedit_sig = True
            blnsigndrawn = False
            blninidrawn = False



        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
End Class
