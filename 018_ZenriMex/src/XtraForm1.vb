''' <summary>
''' Builds a two-table DataSet of documents ("Master") and their pages ("Child"), binds it to the
''' viewer, seeds one document with four page images and routes each button to a viewer navigation
''' or editing call. The tables are created and named before they are added and bound, and rows are
''' added only after Databind, followed by FillGallery(0). ds, dtMaster and dtChild are shared by
''' every handler, and refreshrecord re-counts their rows after any call that can change them. The
''' Int16 counter d supplies new document ids to both split and paste, so the two never reuse an id
''' within a session.
''' </summary>
Public Class XtraForm1
    ''' <summary>
    ''' refreshrecord reads Tables(0) and Tables(1), so Master must be added before Child.
    ''' </summary>
    Dim ds As New DataSet
    Dim dtMaster As New DataTable
    Dim dtChild As New DataTable

    Private Sub XtraForm1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        createMasterTable()
        createChildTable()
        ds.Tables.Add(dtMaster)
        ds.Tables.Add(dtChild)
        ' These table and column names must match those set in createMasterTable and
        ' createChildTable; both order fields share the column name "OrderId".
        DvViewer1.MasterTableName = "Master"
        DvViewer1.ChildTableName = "Child"
        DvViewer1.MasterTablePKName = "DocId"
        DvViewer1.ChildTablePKName = "PageId"
        DvViewer1.PageOrderFieldName = "OrderId"
        DvViewer1.DocOrderFieldName = "OrderId"
        DvViewer1.DocFieldName = "DocName"
        DvViewer1.FileNameFieldName = "FileName"
        DvViewer1.Databind(ds, True)
        ' Adds one document with DocId 1 and four pages, all after Databind has run.
        OpenDocument()
        DvViewer1.FillGallery(0)
        refreshrecord()

        ProfileProperty1.clear_lkpProfile(MainModule.strUserId, MainModule.connectionString)
        ProfileProperty1.Show_lkpProfile = False
        ProfileProperty1.AllowEdit = True
        ProfileProperty1.DyanmicProp = True

    End Sub
    Private Sub OpenDocument()
        Dim dr As DataRow
        Try

            dr = dtMaster.NewRow()
            dr("DocId") = 1
            dr("OrderId") = 1
            dr("DocName") = "Document1"


            dtMaster.Rows.Add(dr)
            ' Each page's PageId and OrderId equal x; for example, x = 3 gives PageId 3, OrderId 3
            ' and the file img\3.png under the startup folder.
            For x As Int16 = 1 To 4
                dr = dtChild.NewRow
                dr("DocId") = 1
                dr("PageId") = x
                dr("OrderId") = x
                dr("FileName") = Application.StartupPath + "\img\" + CStr(x) + ".png"
                dtChild.Rows.Add(dr)
            Next

        Catch ex As Exception
            ' If adding a row fails, the message box shows the exception, and rows added before
            ' the failure, including the master row, stay in the tables.
            MsgBox(ex.ToString)
        End Try

    End Sub
    Private Sub createMasterTable()

        dtMaster.Columns.Add("DocId", System.Type.GetType("System.Int32"))
        dtMaster.Columns.Add("DocName", System.Type.GetType("System.String"))
        dtMaster.Columns.Add("OrderId", System.Type.GetType("System.Double"))
        dtMaster.TableName = "Master"
    End Sub
    Private Sub createChildTable()

        dtChild.Columns.Add("PageId", System.Type.GetType("System.Int32"))
        dtChild.Columns.Add("DocId", System.Type.GetType("System.Int32"))
        dtChild.Columns.Add("OrderId", System.Type.GetType("System.Double"))
        dtChild.Columns.Add("FileName", System.Type.GetType("System.String"))
        dtChild.TableName = "Child"

        ' define childs primary keys
        Dim dcFileId(0) As DataColumn
        ' PageId alone is the key, so page ids must be unique across all documents, not just
        ' within one; a duplicate raises a ConstraintException. Master gets no primary key.
        dcFileId(0) = dtChild.Columns(0)
        dtChild.PrimaryKey = dcFileId

    End Sub
    Private Sub ZoomTrackBarControl1_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles ZoomTrackBarControl1.EditValueChanged
        ' CInt turns an empty EditValue (Nothing) into 0.
        DvViewer1.ZoomImage(CInt(ZoomTrackBarControl1.EditValue))
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Buttons 1–4 move the page position; Buttons 8, 5, 6 and 7 send the same MoveTo values to
        ' MoveDocumentPosition.
        DvViewer1.MovePosition(DVImageViewer.DVViewer.MoveTo.First)
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        DvViewer1.MovePosition(DVImageViewer.DVViewer.MoveTo.Last)
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        DvViewer1.MovePosition(DVImageViewer.DVViewer.MoveTo.NextFive)
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        DvViewer1.MovePosition(DVImageViewer.DVViewer.MoveTo.Next)
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        DvViewer1.MoveDocumentPosition(DVImageViewer.DVViewer.MoveTo.First)
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        DvViewer1.MoveDocumentPosition(DVImageViewer.DVViewer.MoveTo.Last)
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        DvViewer1.MoveDocumentPosition(DVImageViewer.DVViewer.MoveTo.NextFive)
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        DvViewer1.MoveDocumentPosition(DVImageViewer.DVViewer.MoveTo.Next)
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        DvViewer1.SetPageFocus(4, 11)
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        DvViewer1.DeletePagesTillEnd()
        refreshrecord()
    End Sub
    Private Sub refreshrecord()
        ' Right after loading, this reads "Doc: 1 Rows: 4".
        Label1.Text = "Doc: " & ds.Tables(0).Rows.Count & " Rows: " & ds.Tables(1).Rows.Count
    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        DvViewer1.DeleteSelectedPages()
        refreshrecord()

    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        ' With d starting at 100, the first split gets id 100 and the name "New Dcoument100".
        ' Because d is an Int16, the increment throws an OverflowException once d passes 32767.
        DvViewer1.SplitDocumentFromSelectedPage(CInt(d), "New Dcoument" + CStr(d))
        d = d + 1
        refreshrecord()
    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        DvViewer1.FillGallery(DVImageViewer.DVViewer.SelectDocPosition.First, -1, -1)
    End Sub

    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        DvViewer1.MergeDocument(DVImageViewer.DVViewer.MergeTo.Previous)
        refreshrecord()
    End Sub

    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        DvViewer1.MergeDocument(DVImageViewer.DVViewer.MergeTo.Next)
        refreshrecord()
    End Sub

    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        DvViewer1.DeleteSelectedDocuments()
        refreshrecord()
    End Sub

    Private Sub DvViewer1_CopyOperationPerformed(success As Boolean)
        ' Copy and cut each enable their own button from the success flag passed in.
        btncopy.Enabled = success
    End Sub

    Private Sub DvViewer1_CutOperationPerformed(success As Boolean)
        btncut.Enabled = success
    End Sub

    Private Sub DvViewer1_PasteOperationPerformed(updatedNewDocId As Integer)
    End Sub

    Private Sub btncut_Click(sender As Object, e As EventArgs) Handles btncut.Click
        DvViewer1.PerformCutCopyOperation(DVImageViewer.DVViewer.CutCopyPasteOperationMode.CutOperation)
    End Sub

    Private Sub btncopy_Click(sender As Object, e As EventArgs) Handles btncopy.Click
        DvViewer1.PerformCutCopyOperation(DVImageViewer.DVViewer.CutCopyPasteOperationMode.CopyOperation)
    End Sub
    ''' <summary>
    ''' Starts at 100 and is shared by the split and paste handlers; each use increments it.
    ''' </summary>
    Dim d As Int16 = 100
    Private Sub btnpaste_Click(sender As Object, e As EventArgs) Handles btnpaste.Click

        ' Every paste uses the current d as its id and the fixed name "ABC".
        DvViewer1.PerformPasteOperation(CInt(d), "ABC")
        d = d + 1
        refreshrecord()

    End Sub

    Private Sub DvViewer1_PerformDoubleClick(e As DVImageViewer.DVViewer.PageDetails)
        ' Shows the PageId from GetFocusedPageInfo rather than from the PageDetails argument.
        MsgBox(DvViewer1.GetFocusedPageInfo.PageId)
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        ' Runs only when Button17 is clicked, after the profile control was cleared and made
        ' editable during Load.
        ProfileProperty1.checkrequiredField(True)
    End Sub
End Class
