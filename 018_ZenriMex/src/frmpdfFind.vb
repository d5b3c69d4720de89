' Provides a find dialog that searches either a PDF viewer or a PDF editor, depending on which
' constructor created it. In viewer mode the form keeps its own cursor of page, occurrence number
' and last search text and case, so repeated searches step through hits one at a time and then
' move on to later pages. In editor mode the search goes to the editor's findText call with the
' chosen direction. On close the form stores the text and case choice in public fields and clears
' the owner's blnfrmfind flag.
Imports DevExpress.XtraEditors
Imports DVCommon
Imports GdPicture

Public Class frmpdfFind
    Public strfind As String
    Public blnCase As Boolean
    Public blnfoundstr As Boolean
    Dim frmobjPrev As frmPDFViewer
    Dim blnFromViewer As Boolean = False
    Public blnstrFirst As Boolean
    ''' <summary>
    ''' Counts which hit on page pg the next viewer search asks for, starting at 1.
    ''' </summary>
    Public Occurrence As Integer = 1
    Dim pg As Short = 1
    Dim lastPgSrch As Integer = -1
    Dim lastFindText As String = ""
    Dim lastFindCase As Boolean = False
    ''' <summary>
    ''' Page of the last viewer hit; if the current page differs, the occurrence count starts over.
    ''' </summary>
    Dim lastHitPg As Integer = -1
    Private Sub frmFind_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If mruFind.Text <> "" Then
                strfind = mruFind.Text.Trim
            End If
            blnCase = chkCase.Checked
            ' A viewer-owned dialog clears only the viewer's flag and skips the editor.
            If blnFromViewer Then
                frmobjPrev.blnfrmfind = False
                Return
            End If
            frmobjpdfeditor.blnfrmfind = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            mruFind.Focus()
            ' Searching starts from the page the viewer shows when the dialog opens.
            If blnFromViewer Then
                pg = frmobjPrev.GdViewer1.CurrentPage
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Friend Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim direction As Boolean
        Dim left As Single, top As Single
        Dim right As Single, bottom As Single
        Try
            ' Index 0 gives True; direction matters only to the editor search.
            If rgrpDirection.SelectedIndex = 0 Then
                direction = True
            Else
                direction = False
            End If
            If mruFind.Text.Trim = "" Then Return
            If blnFromViewer Then
                ' Set before the loop so that a failed search returns the viewer to the page it
                ' started on.
                lastPgSrch = frmobjPrev.GdViewer1.CurrentPage
                frmobjPrev.GdViewer1.RemoveAllRegions()
                frmobjPrev.GdViewer1.Refresh()
                pg = frmobjPrev.GdViewer1.CurrentPage
                ' Same text, case and page continue to the next hit; any change restarts at the
                ' first hit. Example: a hit on page 3 leaves Occurrence 2, so the next click on
                ' page 3 asks for the second match there.
                If mruFind.Text.Trim <> lastFindText OrElse chkCase.Checked <> lastFindCase OrElse pg <> lastHitPg Then
                    Occurrence = 1
                End If
                lastFindText = mruFind.Text.Trim
                lastFindCase = chkCase.Checked
                Dim i As Integer
                Dim blFound As Boolean = False
                For i = pg To frmobjPrev.GdViewer1.PageCount
                    ' The search uses pg rather than i, and pg moves forward only on a miss.
                    blnfoundstr = frmobjPrev.GdViewer1.PdfSearchText(pg, mruFind.Text.Trim, Occurrence, chkCase.Checked, left, top, right, bottom)
                    If blnfoundstr Then
                        ' The page is displayed only for the first hit on a page, because later
                        ' hits are already on screen.
                        If Occurrence = 1 Then
                            frmobjPrev.GdViewer1.DisplayPage(pg)
                            lastPgSrch = pg
                        End If
                        Occurrence += 1
                        lastHitPg = pg
                        frmobjPrev.GdViewer1.AddRegionInches("Region" & Str(Occurrence), left, top, right, bottom, ForegroundMixMode.ForegroundMixModeMASKPEN, frmobjPrev.GdViewer1.ARGB(&HFF, &HFF, &HFF, &H0))
                        frmobjPrev.GdViewer1.SetRectCoordinatesOnDocumentInches(left, top, right, bottom)
                        frmobjPrev.GdViewer1.CenterOnRect()
                        frmobjPrev.GdViewer1.Redraw()
                        blFound = True
                        Exit For
                    Else
                        ' A miss means the page has no more hits, so the next page is searched
                        ' from its first match.
                        Occurrence = 1
                        pg = pg + 1
                    End If
                Next
            Else
                blnfoundstr = frmobjpdfeditor.AxVSPDFEdit1.findText(mruFind.Text.Trim, chkCase.Checked, direction)
            End If
            If Not blnfoundstr Then
                ' blnstrFirst is True when the previous search found something, so this message
                ' marks running out of further hits rather than finding nothing at all.
                If blnstrFirst Then
                    If blnFromViewer Then
                        frmobjPrev.GdViewer1.DisplayPage(lastPgSrch)
                        frmobjPrev.GdViewer1.Redraw()
                    End If
                    XtraMessageBox.Show(Message("A206"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnstrFirst = False
                    Return
                Else
                    If blnFromViewer Then
                        frmobjPrev.GdViewer1.DisplayPage(lastPgSrch)
                        frmobjPrev.GdViewer1.Redraw()
                    End If
                    XtraMessageBox.Show(Message("A205") & mruFind.Text.Trim, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Return
            End If
            ' Records that this search succeeded, which changes the message shown when a later
            ' search fails.
            blnstrFirst = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Removes the highlight regions added by searches before closing.
            If blnFromViewer Then
                frmobjPrev.GdViewer1.RemoveAllRegions()
                frmobjPrev.GdViewer1.Refresh()
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal blnfrom As Boolean, ByRef frmObj As frmPDFViewer)
        InitializeComponent()
        frmobjPrev = frmObj
        blnFromViewer = blnfrom
    End Sub

    Private Sub frmpdfFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' F3 and Enter repeat the search with the current settings.
            If e.KeyCode = Keys.F3 Or e.KeyCode = Keys.Enter Then
                btnSearch_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
