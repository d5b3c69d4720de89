Imports System.IO
Imports Xunit

' Files dropped on the desktop drop target (frmDropFolder) come up in the import dialog,
' which files them into the folder the user picks.
Public Class MainTests_E_Drop

    ''' <summary>The drop the system hands a control (its OnDragDrop) of these files.</summary>
    Private Shared Sub DropFiles(ByVal target As Control, ByVal ParamArray files() As String)
        Dim onDrop As Reflection.MethodInfo = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onDrop.Invoke(target, {New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 10, 10, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    ''' <summary>
    ''' The user's part of the import dialog the drop opens: the names it lists kept, single filing
    ''' chosen, the folder strIdPath picked through the folder button's vault picker, Import.
    ''' (Run from the dialog's own message loop, so the picker it opens is answered too.)
    ''' </summary>
    Friend Shared Sub OnImportDialog(ByVal strIdPath As String, ByVal strName As String, ByVal listed As List(Of String))
        OnDialog("frmAddFileFolder") = Sub(f)
                                           f.BeginInvoke(Sub()
                                                             Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                                             listed.AddRange(dlg.dsTree.Tables("SOURCE").Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString))
                                                             dlg.rdgFiling.SelectedIndex = 0
                                                             OnDialog("frmOpenvault") = Sub(picker)
                                                                                            Dim v As Object = picker
                                                                                            v.arrIDPath.Add(strIdPath)
                                                                                            v.arrNamePath.Add(strName)
                                                                                            v.DialogResult = DialogResult.OK
                                                                                        End Sub
                                                             dlg.cmdPath.PerformClick(dlg.cmdPath.Properties.Buttons(0))
                                                             dlg.cmdImport.PerformClick()
                                                             If Not dlg.IsDisposed AndAlso dlg.Visible Then dlg.DialogResult = DialogResult.Cancel
                                                         End Sub)
                                       End Sub
    End Sub

    <Fact>
    Public Sub FilesDroppedOnTheDesktopDropTargetAreFiledIntoThePickedFolder()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        ' the main window's drop target (made with it, shown from the tray menu; not shown here)
        Dim drop As ZenriMex.frmDropFolder = CType(GetType(ZenriMex.frmMain).GetField("frmdrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), ZenriMex.frmDropFolder)
        Try
            Dim strCab As String = NewCabinet(Unique("Dropped"))
            Dim strFile As String = Path.Combine(strDir, "dropped-offer.txt")
            File.WriteAllText(strFile, "dropped on the target")
            Dim listed As New List(Of String)
            OnImportDialog("\" & strCab, "Dropped", listed)
            DropFiles(drop, strFile)
            Assert.Equal({"dropped-offer.txt"}, listed)
            Assert.Equal("dropped on the target", Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", strCab, "N", "dropped-offer.txt"))
        Finally
            drop.Dispose()
            CloseMain(frm)
            Directory.Delete(strDir, True)
        End Try
    End Sub
End Class
