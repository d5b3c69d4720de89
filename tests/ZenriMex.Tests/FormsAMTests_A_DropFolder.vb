Imports System.IO
Imports Xunit

' frmDropFolder, the desktop drop target the main window makes: files dropped on it come up in the
' import dialog (frmAddFileFolder, opened for the drop folder) to be filed.
Public Class FormsAMTests_A_DropFolder

    ''' <summary>The drop target with the drop the system hands a window (OnDragDrop).</summary>
    Private Class DropTarget
        Inherits ZenriMex.frmDropFolder
        Public Sub Drop(ByVal data As IDataObject)
            OnDragDrop(New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy, DragDropEffects.Copy))
        End Sub
    End Class

    <Fact>
    Public Sub DroppedFilesComeUpInTheImportDialog()
        Start()
        MainWindow()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim files() As String = {Path.Combine(dir, "b-order.txt"), Path.Combine(dir, "a-offer.txt")}
        For Each f As String In files : File.WriteAllText(f, "dropped") : Next
        Dim listed() As String = Nothing
        OnDialog("frmAddFileFolder") = Sub(f)
                                           Dim frmImport As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                           listed = frmImport.dsTree.Tables("SOURCE").Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString).ToArray
                                           frmImport.DialogResult = DialogResult.Cancel
                                       End Sub
        Using frm As New DropTarget
            frm.Show()
            frm.Drop(New DataObject(DataFormats.FileDrop, files))
        End Using
        Assert.Equal({"a-offer.txt", "b-order.txt"}, listed)
    End Sub
End Class
