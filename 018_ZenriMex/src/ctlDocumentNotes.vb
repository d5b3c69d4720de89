' Shows a document's notes read-only in a memo editor whose caret is hidden on focus. The edit
' button or a double-click opens a modal notes dialog, but only when a file or folder is set and
' the user holds the create-version right. After the dialog, the text is copied back and
' NoteChanged is raised. The close button either hides this control or, on the main form and after
' confirmation, turns off the main form's notes panel and saves that preference, then raises
' ControlClosed. A custom tab skin registrator supplies view info that adjusts client bounds by
' the skin pane's content margins.
Imports System.Runtime.InteropServices
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ViewInfo
Imports DVCommon.ModMain
Imports MelranexBL.MelranexUserSettings.UserSettings
Imports DevExpress.XtraEditors.Repository

Public Class ctlDocumentNotes

    ''' <summary>
    ''' Called with the memo's inner TextBox handle when it gains focus, so the read-only notes show
    ''' no blinking caret.
    ''' </summary>
    <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True, EntryPoint:="HideCaret")>
    Private Shared Function HideCaret(ByVal hwnd As IntPtr) As Long
    End Function

    Public Event ControlClosed()
    Public Event NoteChanged()

    Private _EnableEditButton As Boolean = True
    ''' <summary>
    ''' The setter also enables or disables the edit button directly, so the button state always
    ''' follows the stored flag.
    ''' </summary>
    Public Property EnableEditButton() As Boolean
        Get
            Return _EnableEditButton
        End Get
        Set(ByVal value As Boolean)
            _EnableEditButton = value
            cmdNoteShow.Enabled = value
        End Set
    End Property

    Private _IsMainForm As Boolean = False
    ''' <summary>
    ''' Chooses the close behaviour in cmdDocumentNotes_Click: on the main form, confirm and switch
    ''' off the notes panel; otherwise just hide this control.
    ''' </summary>
    Public Property IsMainForm() As Boolean
        Get
            Return _IsMainForm
        End Get
        Set(ByVal value As Boolean)
            _IsMainForm = value
        End Set
    End Property

    ''' <summary>
    ''' "-1" means nothing is selected, and ShowNotes then returns silently without opening the
    ''' dialog.
    ''' </summary>
    Private _FileFolderId As String = "-1"
    Public Property FileFolderId() As String
        Get
            Return _FileFolderId
        End Get
        Set(ByVal value As String)
            _FileFolderId = value
        End Set
    End Property

    Private _Notes As String = ""
    ''' <summary>
    ''' Writing Notes also sets the memo text, which fires txtNotes_TextChanged and so re-evaluates
    ''' the scroll bars.
    ''' </summary>
    Public Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(ByVal value As String)
            _Notes = value
            Me.txtNotes.Text = value
        End Set
    End Property

    Private _SecurityID As String

    Public Property SecurityID() As String
        Get
            Return _SecurityID
        End Get
        Set(ByVal value As String)
            _SecurityID = value
        End Set
    End Property

    Private _OwnerID As String
    Public Property [OWNERID]() As String
        Get
            Return _OwnerID
        End Get
        Set(ByVal Value As String)
            _OwnerID = Value
        End Set
    End Property

    Private _scalefactor As Double = 1

    ''' <summary>
    ''' The caption font size grows more slowly above 1. For example, 1.5 gives 10*1.5*0.8 = 12 pt,
    ''' 1 gives 10 pt, and 0.8 gives 8 pt.
    ''' </summary>
    Public Property ScaleFactor() As Double
        Get
            Return _scalefactor
        End Get
        Set(ByVal value As Double)
            _scalefactor = value
            Dim FontSiz As Single = 10
            If (ScaleFactor > 1) Then
                FontSiz = 10 * ScaleFactor * 0.8
            Else
                FontSiz = 10 * ScaleFactor
            End If
            Me.grpNotes.AppearanceCaption.Font = New Drawing.Font(Me.grpNotes.AppearanceCaption.Font.FontFamily, FontSiz, FontStyle.Regular)
            Me.grpNotes.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Returns the first TextBox child hosted inside the DevExpress editor, or Nothing when there
    ''' is none or an exception was logged.
    ''' </summary>
    Private Function GetInnerTextBox(ByVal editor As BaseEdit) As TextBox
        Try
            For Each ctrl As Control In editor.Controls
                If TypeOf ctrl Is TextBox Then
                    Return TryCast(ctrl, TextBox)
                End If
            Next ctrl
            Return Nothing
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Hides the caret each time the memo is focused, because the caret reappears on focus.
    ''' </summary>
    Private Sub txtNotes_GotFocus(sender As Object, e As EventArgs) Handles txtNotes.GotFocus
        Try
            Dim txtbox As TextBox
            txtbox = GetInnerTextBox(Me.txtNotes)
            If txtbox IsNot Nothing Then
                HideCaret(txtbox.Handle)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdDocumentNotes_Click(sender As Object, e As EventArgs) Handles cmdDocumentNotes.Click
        Try
            If Me.IsMainForm Then
                ' OK unchecks the menu item, persists ShowNotes as False, hides the panel and
                ' re-lays out the right side. Cancel leaves everything as it was.
                If XtraMessageBox.Show(Message("A134"), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                    objMain.mnuChkNote.Checked = False
                    objUserDefaults.SetTagCodeValue(UserProperty.ShowNotes, False)
                    objMain.pnlNotes.Visible = False
                    objMain.SetRightPanel()
                Else
                    Exit Sub
                End If
            Else
                Me.Visible = False
            End If
            ' Not raised when the user cancels the prompt.
            RaiseEvent ControlClosed()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order: the selection sentinel, then the create-version right, then the modal
    ''' dialog.
    ''' </summary>
    Private Sub ShowNotes()
        Try
            Dim strFileFolderID As String = Me.FileFolderId

            If strFileFolderID = "-1" Then
                Exit Sub
            End If

            ' Without the right, the user sees message A49 and the notes stay unchanged.
            If Not FileFolderRight(Me.SecurityID, Me.OWNERID, MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim objfrm As New frmNotes(FileFolderId, SecurityID, OWNERID, False)
            objfrm.txtNotes.Text = Me.Notes
            objfrm.ShowDialog()
            ' The dialog's text is copied back however the dialog was closed, and NoteChanged
            ' fires even if the text is identical.
            Me.Notes = objfrm.txtNotes.Text
            objfrm.Dispose()
            RaiseEvent NoteChanged()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdNoteShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNoteShow.Click
        Try
            ShowNotes()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txtNotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.DoubleClick
        Try
            ShowNotes()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txtNotes_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNotes.TextChanged
        Try
            Dim info As MemoEditViewInfo = TryCast(Me.txtNotes.GetViewInfo(), MemoEditViewInfo)
            Using g As Graphics = txtNotes.CreateGraphics(), cache As New GraphicsCache(g)
            ' Height the memo would need to show all its text at the current text-area width.
            Dim height As Integer = info.CalcHeight(cache, info.MaskBoxRect.Width)
            ' Calculate and cache the edit bounds without the border. 
            Dim args As New ObjectInfoArgs()
            ' The needed height is paired with the client width so the border painter can add the
            ' border size to it.
            args.Bounds = New Rectangle(0, 0, info.ClientRect.Width, height)
            Dim boundsWithoutBorders As Rectangle = info.BorderPainter.CalcBoundsByClientRectangle(args)
            ' Shows scroll bars when the editor height exceeds the edit bounds. 
            txtNotes.Properties.ScrollBars = If((boundsWithoutBorders.Height > txtNotes.Height), ScrollBars.Vertical, ScrollBars.None)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class

''' <summary>
''' Registrator that makes the tab control use CustomSkinTabControlViewInfo instead of the standard
''' skin view info.
''' </summary>
Friend Class CustomSkinViewInfoRegistrator
    Inherits DevExpress.XtraTab.Registrator.SkinViewInfoRegistrator

    Public Overrides Function CreateViewInfo(ByVal tabControl As DevExpress.XtraTab.IXtraTab) As DevExpress.XtraTab.ViewInfo.BaseTabControlViewInfo
        Return New CustomSkinTabControlViewInfo(tabControl)
    End Function
End Class

Friend Class CustomSkinTabControlViewInfo
    Inherits DevExpress.XtraTab.ViewInfo.SkinTabControlViewInfo

    Public Sub New(ByVal tabControl As DevExpress.XtraTab.IXtraTab)
        MyBase.New(tabControl)
    End Sub

    ''' <summary>
    ''' Adjusts the base client bounds by the difference between opposite skin margins. For example,
    ''' left 4 and right 2 shrink the width by 2, and top 3 and bottom 3 leave the height unchanged.
    ''' </summary>
    Protected Overrides Function CalcClientBounds(ByVal g As System.Drawing.Graphics, ByVal bounds As Rectangle) As Rectangle
        Dim res As Rectangle = MyBase.CalcClientBounds(g, bounds)
        res.Width += SkinPane.ContentMargins.Right - SkinPane.ContentMargins.Left
        res.Height += SkinPane.ContentMargins.Bottom - SkinPane.ContentMargins.Top
        Return res
    End Function
End Class
