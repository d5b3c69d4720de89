' A small borderless floating window that accepts files dragged from the shell, or mail
' attachments and items described by FileGroupDescriptor data, and passes their paths to an import
' dialog. Its settings (size, background colour, position, always-on-top, enabled) live in
' dvFolder. Load fills dvFolder from GetRegistryDropFolder, and every menu handler and every move
' by mouse writes the whole object back with SetRegistryDropFolder. The drag-over handlers set
' IsDraggingOverPanel and invalidate the form, so Paint draws a highlight border while an
' acceptable drop hovers. Mouse down, move and up move the window by hand because it has no
' border, and a right-button release opens the popup menu.
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports System.Windows.Forms
Imports MelranexBL.MelranexUserSettings
Imports DVCommon

Public Class frmDropFolder
    ''' <summary>
    ''' Holds the persisted settings. Load replaces it with the registry result; later handlers
    ''' change single fields and save the whole object.
    ''' </summary>
    Public dvFolder As dvDropfolder
    ''' <summary>
    ''' True only between a left mouse-down and the next mouse-up, so MouseMove moves the form only
    ''' during that span.
    ''' </summary>
    Private dragging As Boolean = False
    ''' <summary>
    ''' Client-relative point where the form was grabbed. MouseMove subtracts it so the same point
    ''' of the form stays under the cursor.
    ''' </summary>
    Private dragStartPoint As Point
    ''' <summary>
    ''' Read only by Paint, which draws the green border while this is true.
    ''' </summary>
    Private IsDraggingOverPanel As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmDropFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            dvFolder = New dvDropfolder
            ' The new instance above is replaced at once, so every setting here comes from
            ' GetRegistryDropFolder.
            dvFolder = GetRegistryDropFolder()
            Me.LookAndFeel.UseDefaultLookAndFeel = False
            Me.LookAndFeel.Style = LookAndFeelStyle.Office2003
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Me.AllowDrop = True
            Me.ShowInTaskbar = False
            Me.TopMost = dvFolder.AlwaysOnTop
            mnuAlwaysOnTop.Checked = dvFolder.AlwaysOnTop
            Me.BackColor = dvFolder.BgColor
            ' Pixels painted in Gainsboro become see-through. The size menu items reset the
            ' background to this colour, so after a resize only the icon image shows.
            Me.TransparencyKey = Color.Gainsboro

            ' Must run before the centring below, because nX uses the Width that this call sets.
            SetBackgroundImage()

            ' The point (100, 5) is treated as "never placed": the form is centred horizontally on
            ' the primary screen at y = 5. For example, a 1920-pixel-wide screen and a 42-pixel
            ' form give nX = (1920 - 42) \ 2 = 939. The new location is kept only in memory here,
            ' not saved.
            If dvFolder.FolderLocation = New Point(100, 5) Then
                Dim nX As Integer = (Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2
                Me.Location = New Point(nX, 5)
                dvFolder.FolderLocation = Me.Location
            Else
                ' A stored point on the virtual screen is used as is. Otherwise X is rebuilt from
                ' absolute values and Y is kept; for example, stored X = -2000 and virtual-screen
                ' X = -1920 give |2000 - 1920| = 80.
                If SystemInformation.VirtualScreen.Contains(dvFolder.FolderLocation) Then
                    Me.Location = dvFolder.FolderLocation
                Else
                    Me.Location = New Point(Math.Abs(Math.Abs(dvFolder.FolderLocation.X) - Math.Abs(SystemInformation.VirtualScreen.X)), dvFolder.FolderLocation.Y)
                End If
            End If
            If dvFolder.EnableDropFolder = False Then
                Me.Hide()
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both DragEnter and DragOver, so the effect is decided again on every move.
    ''' </summary>
    Private Sub frmDropFolder_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver, Me.DragEnter
        Try
            ' Plain file drops are always accepted. A descriptor drop is accepted when no
            ' FileContents stream exists (an item body), or when a stream exists and
            ' GetFileCountFromDescriptorW reports exactly one file.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
                IsDraggingOverPanel = True
            ElseIf e.Data.GetDataPresent("FileGroupDescriptor") Or e.Data.GetDataPresent("FileGroupDescriptorW") Then
                'outlook part........
                If CType(e.Data.GetData("FileContents", True), Stream) IsNot Nothing Then
                    'Binding of attachment is dropped
                    If GetFileCountFromDescriptorW(e.Data) <> 1 Then
                        ' Zero or several described files are refused, because DragDrop reads only
                        ' a single file name from the descriptor.
                        e.Effect = DragDropEffects.None
                        Me.Opacity = 1.0
                        IsDraggingOverPanel = False
                    Else
                        e.Effect = DragDropEffects.Copy
                        IsDraggingOverPanel = True
                    End If
                Else
                    'A meeting body is dropped (which does not have a binding)
                    e.Effect = DragDropEffects.Copy
                    IsDraggingOverPanel = True
                End If
            Else
                e.Effect = DragDropEffects.None
                Me.Opacity = 1.0
                IsDraggingOverPanel = False
            End If
            ' Forces Paint to draw or clear the border to match IsDraggingOverPanel.
            Me.Invalidate()
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    Private Sub frmDropFolder_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DragLeave
        Try
            Me.Opacity = 1.0
            ' Clears the highlight when the cursor leaves without dropping.
            IsDraggingOverPanel = False
            Me.Invalidate()
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the dropped paths into arrFiles and shows the import dialog. After the dialog
    ''' closes, it processes the collected mail entries and cleans up.
    ''' </summary>
    Private Sub frmDropFolder_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Try
            Me.Opacity = 1.0
            IsDraggingOverPanel = False
            Me.Invalidate()
            ' The directory must exist before an attachment stream is written into it.
            ' CreateDirectory does nothing if it is already there.
            System.IO.Directory.CreateDirectory(dropLocation)
            Dim arrFiles As New ArrayList()
            Dim entryIdStoreIdCollection As New Collections.Hashtable()
            Dim blnOlStringArray As Boolean = False
            Dim blnIsDropIntoLocation As Boolean = False
            Dim blnMailLoop As Boolean = False
            If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
                Dim arr As String() = e.Data.GetData(DataFormats.FileDrop)
                If Not arr Is Nothing Then
                    For Each filePath As String In arr
                        ' A file already in dropLocation under the same name is skipped. For
                        ' example, with dropLocation C:\D, the path C:\D\a.txt combines to itself
                        ' and is not added.
                        If Not (IO.Path.Combine(dropLocation, IO.Path.GetFileName(filePath)) = filePath) Then
                            arrFiles.Add(filePath)
                        End If
                    Next
                End If
            ElseIf e.Data.GetDataPresent("FileGroupDescriptorW") AndAlso e.Data.GetDataPresent("FileContents") Then
                ' Marks a descriptor drop; only such drops can reach the save-mode choice further
                ' down.
                blnOlStringArray = True
                Dim attachmentStream As Stream = CType(e.Data.GetData("FileContents", True), Stream)
                If attachmentStream IsNot Nothing Then
                    ' Only one name is read, matching DragEnter's rule of exactly one described
                    ' file.
                    Dim strFileName As String = GetFileNameFromDescriptorW(e.Data)
                    Dim strFilePath As String = IO.Path.Combine(dropLocation, strFileName)
                    ' FileMode.Create overwrites any existing file of the same name in
                    ' dropLocation.
                    Using outStream As New FileStream(strFilePath, FileMode.Create)
                        attachmentStream.CopyTo(outStream)
                        Application.DoEvents()
                        arrFiles.Add(strFilePath)
                    End Using
                    ' With an attachment stream, the save-mode prompt is skipped
                    ' (blnIsDropIntoLocation) and blnMailLoop is forced to True.
                    ReadEntryIdStoreIdForOutlookAttachments(arrFiles, entryIdStoreIdCollection)
                    blnIsDropIntoLocation = True
                    blnMailLoop = True
                Else
                    ' With no stream, ReadOutlookItems fills both the path list and the id table.
                    ReadOutlookItems(arrFiles, entryIdStoreIdCollection)
                End If
            End If
            ' Nothing further happens when no path was collected, for example when every dropped
            ' file was skipped above.
            If arrFiles.Count > 0 Then
                MainModule.frmImport = New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")
                frmImport.rdgFiling.Enabled = True
                frmImport.GetSection()

                ' Taken from the first path before sorting. For example, "C:\D\a.txt" gives 4, the
                ' index of its last backslash.
                frmImport.intFolderPathLength = arrFiles(0).ToString.LastIndexOf("\")
                WaitDialogFrm(My.Resources.App_BuildingFileList_Data, Nothing)

                WaitCursor()
                arrFiles.Sort()
                frmImport.AddFileFolder(arrFiles, Nothing)
                ' Profile fields and the workflow are filled only when a profile is already
                ' selected.
                If frmImport.PropProf.lkpProfile.EditValue IsNot Nothing Then
                    frmImport.AddProfPro(False)
                    frmImport.FillWF()
                End If
                ' The wait dialog and cursor are restored before the modal import dialog opens.
                WaitDialogFormClose(False)
                DefaultCursorSB()
                frmImport.arrImpFilesFolders.AddRange(arrFiles)
                ' blnActivate stays True across the modal import and the mail loop, and is reset
                ' right after them.
                blnActivate = True
                objMain.Activate()

                ' Asked only for item drops that produced tree nodes. Always_Reference gives True
                ' and Always_Import gives False. Ask shows a dialog: index 0 gives True, index 1
                ' gives False, and cancelling gives True. Any other setting leaves blnMailLoop
                ' False.
                If blnOlStringArray And Not blnIsDropIntoLocation And frmImport.trvAdd.Nodes.Count > 0 Then
                    If objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.OutlookDefaultEmailSaveMode, Nothing) = UserSettings.OutlookDefaultEmailSaveModeList.Always_Reference Then
                        blnMailLoop = True
                    ElseIf objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.OutlookDefaultEmailSaveMode, Nothing) = UserSettings.OutlookDefaultEmailSaveModeList.Always_Import Then
                        blnMailLoop = False
                    ElseIf objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.OutlookDefaultEmailSaveMode, Nothing) = UserSettings.OutlookDefaultEmailSaveModeList.Ask Then
                        Dim sdfrm As New frmSaveModeDecision()
                        If sdfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            If sdfrm.rdgSaveModeOptions.SelectedIndex = 0 Then
                                blnMailLoop = True
                            ElseIf sdfrm.rdgSaveModeOptions.SelectedIndex = 1 Then
                                blnMailLoop = False
                            End If
                        Else
                            blnMailLoop = True
                        End If
                        sdfrm.Close()
                        sdfrm.Dispose()
                    End If
                End If

                ' The dialog is skipped when the tree is empty, but the mail loop below still
                ' runs.
                If frmImport.trvAdd.Nodes.Count > 0 Then
                    frmImport.ShowDialog(objMain)
                End If

                ' Each table value holds two parts split on "♠"; both go to FindMail with the path
                ' stored under the same key. Keys that have no stored path are skipped.
                For Each key As String In entryIdStoreIdCollection.Keys
                    If mailEntryIdPathCollection.ContainsKey(key) Then
                        FindMail(blnMailLoop, entryIdStoreIdCollection(key).ToString.Split("♠")(0), entryIdStoreIdCollection(key).ToString.Split("♠")(1), CStr(mailEntryIdPathCollection(key)))
                    End If
                Next
                blnActivate = False

                frmImport.blnEmail = False
                frmImport.Dispose()
                ' Both collections are cleared so the next drop starts empty.
                mailEntryIdPathCollection.Clear()
                entryIdStoreIdCollection.Clear()
                ' Deletion errors are swallowed so the tree refresh below still runs.
                Try
                    ' Copied files are removed only when the data carries "MelranexFormat". Other
                    ' dropped files stay where they are.
                    If e.Data.GetDataPresent("MelranexFormat") Then
                        For Each strfilepath As String In arrFiles
                            If System.IO.File.Exists(strfilepath) Then
                                System.IO.File.Delete(strfilepath)
                            End If
                        Next
                    End If

                Catch ex As Exception

                End Try

                ' Refreshes the main tree at its focused node, so newly imported entries appear
                ' there.
                objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    Private Sub frmDropFolder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Try
            ' Only the left button starts a move; right-button handling happens on release.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                dragging = True
                dragStartPoint = New Point(e.X, e.Y)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    Private Sub frmDropFolder_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Try
            If dragging Then
                Dim dragEndPoint As Point = Me.PointToScreen(e.Location)
                ' e.Location is client-relative and is converted to screen coordinates first. For
                ' example, a grab at (10, 12) with the cursor at screen (500, 300) puts the form
                ' at (490, 288).
                Me.Location = New Point(dragEndPoint.X - dragStartPoint.X, dragEndPoint.Y - dragStartPoint.Y)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    Private Sub frmDropFolder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Try
            If dragging Then
                Dim screenPoint As Point = Windows.Forms.Cursor.Position
                Dim screenRect As System.Drawing.Rectangle = SystemInformation.VirtualScreen
                ' A release with the cursor outside the virtual screen snaps the form to (0, 0).
                If screenPoint.X < screenRect.Left OrElse _
                screenPoint.Y < screenRect.Top OrElse _
                screenPoint.X >= screenRect.Right OrElse _
                screenPoint.Y >= screenRect.Bottom Then
                    Me.Location = New Point(0, 0)
                End If
                ' The form's own position is stored (after any snap above). Load later uses it as
                ' the form location if it lies on the virtual screen.
                dvFolder.FolderLocation = Me.Location
                SetRegistryDropFolder(dvFolder)
            End If
            ' Cleared on any button release, so the next MouseMove does nothing until another left
            ' press.
            dragging = False
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The popup menu opens at the release point, converted to screen coordinates.
                PopupMenu1.ShowPopup(Me.PointToScreen(New Point(e.X, e.Y)))
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The form is 6 pixels larger than FolderSize on each side, for example 36 gives 42 x 42, with
    ''' image 0 of the matching list. Any other FolderSize leaves the size, image and menu checks
    ''' unchanged.
    ''' </summary>
    Private Sub SetBackgroundImage()
        Try
            If dvFolder.FolderSize = 28 Then
                Me.Width = 34
                Me.Height = 34
                Me.BackgroundImage = img28.Images(0)
                mnuSmall.Checked = True
                mnuMedium.Checked = False
                mnuLarge.Checked = False

            ElseIf dvFolder.FolderSize = 36 Then
                Me.Width = 42
                Me.Height = 42
                Me.BackgroundImage = img36.Images(0)
                mnuMedium.Checked = True
                mnuSmall.Checked = False
                mnuLarge.Checked = False

            ElseIf dvFolder.FolderSize = 44 Then
                Me.Width = 50
                Me.Height = 50
                Me.BackgroundImage = img44.Images(0)
                mnuLarge.Checked = True
                mnuSmall.Checked = False
                mnuMedium.Checked = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    Private Sub mnuAlwaysOnTop_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAlwaysOnTop.CheckedChanged
        Try
            ' The menu state is copied into the settings and into TopMost, then saved, so the next
            ' Load restores it.
            dvFolder.AlwaysOnTop = mnuAlwaysOnTop.Checked
            Me.TopMost = mnuAlwaysOnTop.Checked
            SetRegistryDropFolder(dvFolder)
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub
    Private Sub mnuBgColor_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuBgColor.ItemClick
        Try
            Using clrDlg As New ColorDialog
                clrDlg.FullOpen = True
                clrDlg.Color = Me.BackColor
                ' Gainsboro is offered as a custom colour so the transparent colour can be picked
                ' again.
                clrDlg.CustomColors = {ColorTranslator.ToWin32(Color.Gainsboro)}
                If clrDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.BackColor = clrDlg.Color
                    dvFolder.BgColor = clrDlg.Color
                    SetRegistryDropFolder(dvFolder)
                End If
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    Private Sub mnuExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExit.ItemClick
        Try
            XtraMessageBox.Show(objMain, "You can re-enable the 'Drop Folder' from the right click menu of the Melranex system tray icon.", "Melranex Drop Folder", _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The form is only hidden, not closed. The saved flag makes the next Load hide it
            ' again.
            dvFolder.EnableDropFolder = False
            SetRegistryDropFolder(dvFolder)
            Me.Hide()
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub
    Private Sub mnuLarge_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuLarge.ItemClick
        Try
            ' Each size item sets the size, resets the colour to the transparent Gainsboro, and
            ' saves.
            dvFolder.FolderSize = 44
            SetBackgroundImage()
            Me.BackColor = Color.Gainsboro
            dvFolder.BgColor = Color.Gainsboro
            SetRegistryDropFolder(dvFolder)
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub


    Private Sub mnuMedium_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuMedium.ItemClick
        Try
            ' Same steps as the large size, using 36.
            dvFolder.FolderSize = 36
            SetBackgroundImage()
            Me.BackColor = Color.Gainsboro
            dvFolder.BgColor = Color.Gainsboro
            SetRegistryDropFolder(dvFolder)
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub

    Private Sub mnuSmall_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSmall.ItemClick
        Try
            ' Same steps as the large size, using 28.
            dvFolder.FolderSize = 28
            SetBackgroundImage()
            Me.BackColor = Color.Gainsboro
            dvFolder.BgColor = Color.Gainsboro
            SetRegistryDropFolder(dvFolder)
        Catch ex As Exception
            WriteLogError(LogLocation.FW, ex)
        End Try
    End Sub
    Private Sub frmDropFolder_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The border is drawn only while an accepted drag hovers. DragLeave and DragDrop clear the
        ' flag and invalidate the form to remove it.
        If IsDraggingOverPanel Then
            Using borderPen As New Pen(Color.LightGreen, 4)
                e.Graphics.DrawRectangle(borderPen, 0, 0, Me.Width, Me.Height)
            End Using
        End If
    End Sub
End Class
