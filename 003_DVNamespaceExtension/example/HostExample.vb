Imports System.IO
Imports System.Reflection
Imports LogicNP.EZNamespaceExtensions
Imports DVNamespaceExtension

''' <summary>
''' Plays Windows Explorer for the vault's namespace extension (the kit's stand-in is under
''' stubs/EZNamespaceExtensions): it creates the extension's root class, lists the cabinets, shows
''' the root's view in a window and double-clicks its way through a cabinet into a folder, lists
''' its folders and files with icons and info tips, clicks a file for its details, presses the
''' panel's Edit Profile and Cancel, opens the context menus (an item's, the background's) and runs
''' their commands (the extension's item, rename, delete); then, as an Open dialog, presses OK on a
''' file (the check-in options: Check Out) and, as a Save dialog, saves a new file into the folder
''' (the required properties). The dialogs the extension opens are answered as a user would.
''' Usage: DVNamespaceExtensionExample.exe [work folder] [cabinet] [folder]
''' </summary>
Module HostExample
    Private strWork As String

    <STAThread>
    Sub Main(ByVal args() As String)
        strWork = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "DVNamespaceExtensionExample")))
        Dim strCabinet As String = If(args.Length > 1, args(1), "Contracts")
        Dim strFolder As String = If(args.Length > 2, args(2), "2024")
        Directory.CreateDirectory(strWork)
        AddHandler Application.Idle, AddressOf AnswerDialogs

        ' Explorer creates the extension's root class (registered under its class id) and lists it.
        Dim root As New CabinetItem()
        Console.WriteLine("Root '" & root.GetDisplayName() & "', icon " & IconText(root))
        Dim cabinets As List(Of NSEItem) = root.EnumObjects(ChildrenType.Folders Or ChildrenType.Files).ToList()
        Console.WriteLine("Root: file-system path " & root.GetDisplayNameEx(DisplayNameFlags.ForceFileSystem))
        PrintItems(root, cabinets)

        Dim explorer As New ShellWindow("Explorer", CommonDialogType.ROfd)
        explorer.Navigate(root)
        explorer.DoubleClickRow(strCabinet)
        explorer.DoubleClickRow(strFolder)
        Dim folder As NSEFolder = explorer.Folder
        Dim items As List(Of NSEItem) = folder.EnumObjects(ChildrenType.Folders Or ChildrenType.Files).ToList()
        PrintItems(folder, items)
        Dim file As NSEItem = items.First(Function(i) TypeOf i Is FileItem)

        ' The details panel: a click on the file shows its profile, section, description and notes.
        explorer.ClickRow(file.GetDisplayName())
        Console.WriteLine("Details of '" & file.GetDisplayName() & "': " & explorer.PanelText())
        explorer.PressButton("cmdEditProfile")
        Console.WriteLine("Edit Profile pressed: Cancel shown " & explorer.FindControl("btnCancel").Visible)
        explorer.PressButton("btnCancel")
        Console.WriteLine("Cancel pressed: Cancel shown " & explorer.FindControl("btnCancel").Visible & ", " & explorer.PanelText())
        explorer.Screenshot(Path.Combine(strWork, "explorer.png"))

        ' Context menus: an item's and the folder's background, and their commands.
        For Each target As NSEItem() In {New NSEItem() {file}, New NSEItem() {}}
            Dim menu As NSEMenu = folder.QueryContextMenu(target)
            Console.WriteLine("Context menu of " & If(target.Length = 0, "the background", "'" & file.GetDisplayName() & "'") & ": " &
                              String.Join(", ", menu.Items.Select(Function(m) m.Text & " (" & m.Verb & ")")))
            folder.InvokeCommand(target, menu.Items(0))
        Next
        Dim subfolder As NSEItem = items.FirstOrDefault(Function(i) TypeOf i Is FolderItem)
        If subfolder IsNot Nothing Then
            Dim strOld As String = subfolder.GetDisplayName()
            Console.WriteLine("Rename '" & strOld & "' to 'Renamed': " & folder.SetNameOf(subfolder, "Renamed") & ", now '" & subfolder.GetDisplayName() & "'")
            Dim menu As NSEMenu = folder.QueryContextMenu({subfolder})
            folder.InvokeCommand({subfolder}, menu.Items.First(Function(m) m.Verb = "delete"))
        End If

        ' An Open dialog showing the folder: the user picks the file and presses OK.
        Dim openDialog As New ShellWindow("Open", CommonDialogType.ROfd)
        openDialog.Navigate(folder)
        openDialog.ClickRow(file.GetDisplayName())
        Console.WriteLine("Open dialog: the application opens " & file.GetDisplayNameEx(DisplayNameFlags.ForceFileSystem))
        CType(openDialog.Folder, NSEFolder).OnCommonDialogOKButtonClicked(New CommonDialogOKButtonClickedEventArgs(file.GetDisplayName()))
        openDialog.Close()

        ' A Save dialog showing the folder: the user types a new name and presses OK; the
        ' application writes its file where the folder's file-system path is.
        Dim saveDialog As New ShellWindow("Save As", CType(1, CommonDialogType))
        saveDialog.Navigate(folder)
        Dim strNew As String = "minutes " & Now.ToString("yyyyMMdd-HHmmss") & ".txt"
        Dim newItem As NSEItem = saveDialog.Folder.ParseDisplayName(strNew, True)
        Dim strTarget As String = saveDialog.Folder.GetDisplayNameEx(DisplayNameFlags.ForceFileSystem)
        saveDialog.Folder.OnCommonDialogOKButtonClicked(New CommonDialogOKButtonClickedEventArgs(newItem.GetDisplayName()))
        IO.File.WriteAllText(Path.Combine(strTarget, strNew), "Minutes of the meeting.")
        Console.WriteLine("Save dialog: the application saved " & Path.Combine(strTarget, strNew))
        Dim profile As String = Path.Combine(strTarget, "Profiledata.xml")
        If IO.File.Exists(profile) Then Console.WriteLine("Save dialog: profile data written to " & profile & ": " & IO.File.ReadAllText(profile).Length & " characters")
        saveDialog.Close()
        explorer.Close()
    End Sub

    Private Sub PrintItems(ByVal folder As NSEFolder, ByVal items As List(Of NSEItem))
        items.Sort(Function(a, b) a.CompareTo(b, New ShellColumn(0)))
        Console.WriteLine("'" & folder.GetDisplayName() & "' holds " & items.Count & " item(s):")
        For Each item As NSEItem In items
            Console.WriteLine("  " & If(TypeOf item Is NSEFolder, "[folder] ", "[file]   ") & item.GetInfoTip().Replace(vbLf, " | ") &
                              ", valid " & item.IsValid() & ", icon " & IconText(item))
        Next
    End Sub

    Private Function IconText(ByVal item As NSEItem) As String
        Dim ico As Icon = item.ExtractIcon(True)
        Return If(ico Is Nothing, "none", ico.Width & "x" & ico.Height)
    End Function

    ''' <summary>The user: answers the extension's dialogs.</summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the dialog on top (the last one opened) can be used.
        For Each form As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).Reverse().Take(1).ToArray()
            If form.Tag Is "answered" Then Continue For
            Select Case form.Name
                Case "frmCheckinViewOpt"
                    form.Tag = "answered"
                    Console.WriteLine("  dialog '" & form.Text & "': Check Out")
                    CType(FindIn(form, "btnCheckOut"), Button).PerformClick()
                Case "frmReqProperty"
                    ' First OK with the required value empty (the dialog says so), then with it.
                    Dim panel As ProfileProperty.ProfileProperty = AllControls(form).OfType(Of ProfileProperty.ProfileProperty)().First()
                    If form.Tag Is Nothing Then
                        form.Tag = "tried"
                        Console.WriteLine("  dialog '" & form.Text & "': profile '" & panel.dtProp.Rows(0)("PROFILENAME") & "', properties " &
                                          String.Join(", ", panel.dtProp.Rows.Cast(Of DataRow)().Select(Function(r) r("PROPERTYNAME") & If(CBool(r("REQUIREDFIELD")), " (required)", ""))) & "; OK")
                        TakePicture(Path.Combine(strWork, "required-properties.png"))
                    ElseIf form.Tag Is "tried" Then
                        form.Tag = "answered"
                        For Each row As DataRow In panel.dtProp.Rows
                            If CBool(row("REQUIREDFIELD")) Then row("PROPERTYVALUE") = "Example Ltd"
                        Next
                        Console.WriteLine("  dialog '" & form.Text & "': required values filled in; OK")
                    Else
                        Continue For
                    End If
                    CType(FindIn(form, "btnOK"), Button).PerformClick()
                Case Else
                    ' A message box (its text is drawn, not a control's).
                    form.Tag = "answered"
                    Dim text As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Console.WriteLine("  message box: " & If(text Is Nothing, form.Text, CStr(text.GetValue(form))).Split(CChar(vbLf))(0))
                    Dim button As Button = AllControls(form).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")
                    If button IsNot Nothing Then button.PerformClick()
            End Select
        Next
    End Sub

    ''' <summary>A picture of the screen (ImageMagick's import on the X display) once it is drawn.</summary>
    Friend Sub TakePicture(ByVal file As String)
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(25)
        Next
        Try
            Process.Start("import", "-window root """ & file & """").WaitForExit()
            Console.WriteLine("  picture of the screen saved as " & file)
        Catch ex As ComponentModel.Win32Exception
            Console.WriteLine("  no picture (ImageMagick's import is not installed)")
        End Try
    End Sub

    Friend Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Friend Function FindIn(ByVal parent As Control, ByVal name As String) As Control
        Return AllControls(parent).First(Function(c) c.Name = name)
    End Function

    ''' <summary>Explorer's window or a common dialog, showing one folder's view at a time.</summary>
    Private Class ShellWindow
        Implements IShellBrowser

        Private ReadOnly window As New Form
        Private ReadOnly hostType As CommonDialogType
        Private view As NSEShellView
        Private ReadOnly oldViews As New List(Of NSEShellView)
        Public Folder As NSEFolder

        Public Sub New(ByVal title As String, ByVal hostType As CommonDialogType)
            Me.hostType = hostType
            window.Text = title
            window.Tag = "answered"
            window.Size = New Size(900, 520)
            window.Show()
        End Sub

        Public Sub Navigate(ByVal target As NSEFolder)
            Dim old As NSEShellView = view
            target.HostType = hostType
            Folder = target
            view = target.CreateViewObject(Me)
            ' The old view goes when the window closes: its double click may still be running.
            If old IsNot Nothing Then
                window.Controls.Remove(old)
                oldViews.Add(old)
            End If
            view.CreateViewWindow(window)
            window.Text = window.Text.Split("-"c)(0).Trim() & " - " & target.GetDisplayName()
            Application.DoEvents()
            Console.WriteLine(window.Text & ": " & Grid().Rows.Count & " row(s): " & String.Join(", ", Grid().Rows.Cast(Of DataGridViewRow)().Select(Function(r) ItemOf(r).GetDisplayName())))
        End Sub

        Public Sub BrowseObject(ByVal parent As NSEFolder, ByVal idList() As Byte) Implements IShellBrowser.BrowseObject
            Navigate(parent.BindToObject(idList))
        End Sub

        Public Function OnDefaultCommand(ByVal sender As NSEShellView) As Boolean Implements IShellBrowser.OnDefaultCommand
            Return False
        End Function

        Public Sub OnStateChange(ByVal sender As NSEShellView, ByVal state As CommonDialogNotificationState) Implements IShellBrowser.OnStateChange
            Console.WriteLine(window.Text & ": selection " & state.ToString())
        End Sub

        Public Sub OnItemDeleted(ByVal item As NSEItem) Implements IShellBrowser.OnItemDeleted
            Console.WriteLine(window.Text & ": '" & item.GetDisplayName() & "' deleted, dropped from the window")
        End Sub

        Private Function Grid() As DataGridView
            Return AllControls(view).OfType(Of DataGridView)().First()
        End Function

        Private Shared Function ItemOf(ByVal row As DataGridViewRow) As NSEItem
            Return CType(CType(row.DataBoundItem, DataRowView)("FITEM"), NSEItem)
        End Function

        ''' <summary>The user puts the focus on an item's row (the grid selects it).</summary>
        Private Function FocusRow(ByVal name As String) As DataGridViewRow
            Dim row As DataGridViewRow = Grid().Rows.Cast(Of DataGridViewRow)().First(Function(r) ItemOf(r).GetDisplayName() = name)
            Grid().CurrentCell = row.Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
            Return row
        End Function

        Public Sub ClickRow(ByVal name As String)
            Dim row As DataGridViewRow = FocusRow(name)
            Dim cell As DataGridViewCell = Grid().CurrentCell
            Invoke(Grid(), GetType(DataGridView), "OnCellMouseClick", New DataGridViewCellMouseEventArgs(cell.ColumnIndex, row.Index, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
            Grid().ClearSelection()
            row.Selected = True
            Application.DoEvents()
        End Sub

        Public Sub DoubleClickRow(ByVal name As String)
            FocusRow(name).Selected = True
            Invoke(Grid(), GetType(Control), "OnDoubleClick", EventArgs.Empty)
            Application.DoEvents()
        End Sub

        Public Function FindControl(ByVal name As String) As Control
            Return FindIn(view, name)
        End Function

        Public Sub PressButton(ByVal name As String)
            Invoke(FindControl(name), GetType(Control), "OnClick", EventArgs.Empty)
            Application.DoEvents()
        End Sub

        ''' <summary>What the details panel shows: the profile's caption, section, description and notes.</summary>
        Public Function PanelText() As String
            Return "profile '" & FindControl("grpProfile").Text & "', section '" & FindControl("lkpBatSection").Text & "', description '" &
                   FindControl("txtDesc").Text & "', notes '" & FindControl("txtNotes").Text & "'"
        End Function

        Public Sub Screenshot(ByVal file As String)
            window.Activate()
            TakePicture(file)
        End Sub

        Public Sub Close()
            window.Close()
            oldViews.ForEach(Sub(v) v.Dispose())
        End Sub

        ''' <summary>The user's mouse on the grid: the protected handler the click would run.</summary>
        Private Shared Sub Invoke(ByVal target As Control, ByVal type As Type, ByVal method As String, ByVal args As EventArgs)
            type.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {args})
        End Sub
    End Class
End Module
