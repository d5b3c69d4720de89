Imports System.Collections
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports DevExpress.XtraBars.Ribbon

''' <summary>
''' The scanner's page viewer: every document of the bound data set (the master table) as a row of page
''' thumbnails (the child table's rows, their image files), in document and page order. Pages and
''' documents are focused and selected with the mouse (Ctrl/Shift add to the selection) or moved
''' through by code; pages are cut or copied and pasted, deleted, split off into a new document and
''' merged; thumbnails zoom. The data set's rows are changed to match, so the caller's data set always
''' says what the viewer shows.
''' </summary>
Public Class DVViewer
    Inherits UserControl

#Region "Types"
    Public Class DocDetails
        Public DocId As Integer
        Public DocName As String
        Public OrderId As Double
    End Class

    Public Class PageDetails
        Public PageId As Integer
        Public DocId As Integer
        Public OrderId As Double
        Public FileName As String
    End Class

    Public Class FocusArg
        Public FocusOn As SelectionOn
        Public PasteState As Boolean
    End Class

    Public Enum SelectionOn
        Gallery
        Document
        Documents
        Page
    End Enum

    Public Enum MoveTo
        First
        Previous
        [Next]
        Last
        FirstPage
        NextFive
        Nextval
        dsLastDocument
    End Enum

    Public Enum SelectDocPosition
        First
        Last
        CurrentPosition
        currentpos
        LastCompleteDoc
        dsLast
        RemoveAll
    End Enum

    Public Enum CutCopyPasteOperationMode
        Cut
        Copy
        CutOperation
        CopyOperation
    End Enum

    Public Enum MergeTo
        Previous
        [Next]
        Nxt
    End Enum
#End Region

#Region "Events"
    Public Event DocumentFocusChanged(ByVal prevdoc As DocDetails, ByVal curdoc As DocDetails)
    Public Event FocusChanged(ByVal e As FocusArg)
    Public Event PasteOperationPerformed(ByVal updatedNewDocId As Integer)
    Public Event PerformDocumentRightClick(ByVal e As MouseEventArgs)
    Public Event PerformPageRightClick(ByVal e As MouseEventArgs)
    Public Event PerformDoubleClick(ByVal e As PageDetails)
#End Region

#Region "Settings"
    Public Property MasterTableName As String = "MASTER"
    Public Property MasterTablePKName As String = "DOCID"
    Public Property ChildTableName As String = "CHILD"
    Public Property ChildTablePKName As String = "PAGEID"
    Public Property DocFieldName As String = "DOCNAME"
    Public Property DocOrderFieldName As String = "ORDERID"
    Public Property PageOrderFieldName As String = "ORDERID"
    Public Property FileNameFieldName As String = "FILENAME"
    Public Property InfoFieldName As String
    ''' <summary>
    ''' Child table columns the viewer keeps for its host: a page's place among all pages shown (0, 1, 2 ...,
    ''' document by document; the scanner files pages in this order) and its place in its document (1, 2 ...).
    ''' </summary>
    Private Const ImageIndexFieldName As String = "IMAGEINDEX"
    Private Const PositionFieldName As String = "POSITIONS"
    Public Property ScanDocFolderName As String
    Public Property AspectRatio As SizeF = New SizeF(1.7F, 2.2F)
    Public Property MaxThumbnailSize As Integer = 200
    Public Property Transparancy As Short = 150
    Public Property LookandFeel As Object
    ''' <summary>When True the pages can be looked at but not cut, pasted, deleted, split or merged.</summary>
    Public Property SetReadOnly As Boolean

    Private mZoom As Short = 50
    ''' <summary>Thumbnail size in percent of MaxThumbnailSize.</summary>
    Public Property ZoomLevel As Short
        Get
            Return mZoom
        End Get
        Set(ByVal value As Short)
            mZoom = CShort(Math.Max(10, Math.Min(100, CInt(value))))
            LayoutPages()
        End Set
    End Property
#End Region

#Region "State"
    Private ds As DataSet
    Private ReadOnly canvas As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.White}
    Private ReadOnly thumbs As New Dictionary(Of Integer, Image)
    Private ReadOnly tiles As New List(Of KeyValuePair(Of Rectangle, Object))
    Private focusDoc As Integer = -1
    Private focusPage As Integer = -1
    Private ReadOnly selPages As New List(Of Integer)
    Private ReadOnly selDocs As New List(Of Integer)
    Private selOn As SelectionOn = SelectionOn.Gallery
    Private clipPages As New List(Of Integer)
    Private clipDocs As New List(Of Integer)
    Private clipCut As Boolean
    Private clipRows As DataTable
    Private pageCounter As Integer
    Private docCounter As Integer
#End Region

    Public Sub New()
        Controls.Add(canvas)
        AddHandler canvas.Paint, AddressOf PaintCanvas
        AddHandler canvas.MouseDown, AddressOf CanvasMouseDown
        AddHandler canvas.MouseUp, Sub(s, e) OnMouseUp(e)
        AddHandler canvas.MouseDoubleClick, AddressOf CanvasDoubleClick
        AddHandler canvas.Resize, Sub(s, e) LayoutPages()
        canvas.GetType().GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(canvas, True, Nothing)
    End Sub

#Region "Data"
    Private ReadOnly Property Master As DataTable
        Get
            If ds Is Nothing OrElse Not ds.Tables.Contains(MasterTableName) Then Return Nothing
            Return ds.Tables(MasterTableName)
        End Get
    End Property

    Private ReadOnly Property Child As DataTable
        Get
            If ds Is Nothing OrElse Not ds.Tables.Contains(ChildTableName) Then Return Nothing
            Return ds.Tables(ChildTableName)
        End Get
    End Property

    Private Function Live(ByVal rows As IEnumerable(Of DataRow)) As IEnumerable(Of DataRow)
        Return rows.Where(Function(r) r.RowState <> DataRowState.Deleted AndAlso r.RowState <> DataRowState.Detached)
    End Function

    Private Function Docs() As List(Of DataRow)
        If Master Is Nothing Then Return New List(Of DataRow)
        Return Live(Master.Rows.Cast(Of DataRow)()).OrderBy(Function(r) Num(r(DocOrderFieldName))).ToList()
    End Function

    Private Function Pages(ByVal docId As Integer) As List(Of DataRow)
        If Child Is Nothing Then Return New List(Of DataRow)
        Return Live(Child.Rows.Cast(Of DataRow)()).Where(Function(r) CInt(Num(r(MasterTablePKName))) = docId).OrderBy(Function(r) Num(r(PageOrderFieldName))).ToList()
    End Function

    Private Function PageRow(ByVal pageId As Integer) As DataRow
        If Child Is Nothing Then Return Nothing
        Return Live(Child.Rows.Cast(Of DataRow)()).FirstOrDefault(Function(r) CInt(Num(r(ChildTablePKName))) = pageId)
    End Function

    Private Function DocRow(ByVal docId As Integer) As DataRow
        If Master Is Nothing Then Return Nothing
        Return Live(Master.Rows.Cast(Of DataRow)()).FirstOrDefault(Function(r) CInt(Num(r(MasterTablePKName))) = docId)
    End Function

    Private Shared Function Num(ByVal value As Object) As Double
        If value Is Nothing OrElse IsDBNull(value) Then Return 0
        Return CDbl(value)
    End Function

    Private Function ToDoc(ByVal row As DataRow) As DocDetails
        If row Is Nothing Then Return Nothing
        Return New DocDetails With {.DocId = CInt(Num(row(MasterTablePKName))), .DocName = CStr(If(IsDBNull(row(DocFieldName)), "", row(DocFieldName))), .OrderId = Num(row(DocOrderFieldName))}
    End Function

    Private Function ToPage(ByVal row As DataRow) As PageDetails
        If row Is Nothing Then Return Nothing
        Return New PageDetails With {.PageId = CInt(Num(row(ChildTablePKName))), .DocId = CInt(Num(row(MasterTablePKName))), .OrderId = Num(row(PageOrderFieldName)), .FileName = CStr(If(IsDBNull(row(FileNameFieldName)), "", row(FileNameFieldName)))}
    End Function

    ''' <summary>Binds the viewer to the scanner's data set; reset clears focus, selection and counters.</summary>
    Public Sub Databind(ByVal data As DataSet, ByVal reset As Boolean)
        ds = data
        For Each column In {ImageIndexFieldName, PositionFieldName}
            If Child IsNot Nothing AndAlso Not Child.Columns.Contains(column) Then Child.Columns.Add(column, GetType(Integer))
        Next
        If reset Then
            focusDoc = -1
            focusPage = -1
            selPages.Clear()
            selDocs.Clear()
        End If
        ReleaseThumnailMemory()
        FillGallery(SelectDocPosition.CurrentPosition, focusDoc, focusPage)
    End Sub

    ''' <summary>Redraws every document from the data set and focuses the position asked for.</summary>
    Public Sub FillGallery(ByVal position As SelectDocPosition, Optional ByVal docId As Integer = -1, Optional ByVal pageId As Integer = -1)
        Dim all = Docs()
        Select Case position
            Case SelectDocPosition.RemoveAll
                focusDoc = -1
                focusPage = -1
                selPages.Clear()
                selDocs.Clear()
            Case SelectDocPosition.First
                If all.Count > 0 Then FocusTo(CInt(Num(all(0)(MasterTablePKName))), -1)
            Case SelectDocPosition.Last, SelectDocPosition.dsLast
                If all.Count > 0 Then FocusTo(CInt(Num(all(all.Count - 1)(MasterTablePKName))), -1)
            Case SelectDocPosition.LastCompleteDoc
                Dim complete = all.Where(Function(r) Pages(CInt(Num(r(MasterTablePKName)))).Count > 0).ToList()
                If DocRow(docId) IsNot Nothing Then
                    FocusTo(docId, pageId)
                ElseIf complete.Count > 0 Then
                    FocusTo(CInt(Num(complete(complete.Count - 1)(MasterTablePKName))), -1)
                End If
            Case Else
                If docId >= 0 AndAlso DocRow(docId) IsNot Nothing Then FocusTo(docId, pageId)
        End Select
        LayoutPages()
    End Sub

    Public Function CreateBlankDocument(ByVal docId As Integer, ByVal docName As String, ByVal orderId As Double) As GalleryItemGroup
        docCounter = Math.Max(docCounter, docId)
        If Master IsNot Nothing AndAlso DocRow(docId) Is Nothing Then
            Dim row = Master.NewRow()
            row(MasterTablePKName) = docId
            row(DocFieldName) = docName
            row(DocOrderFieldName) = orderId
            Master.Rows.Add(row)
        End If
        FocusTo(docId, -1)
        LayoutPages()
        Return GetDocument(docId)
    End Function

    ''' <summary>The document's group (its caption is the document name, its tag the DocDetails).</summary>
    Public Function GetDocument(ByVal docId As Integer) As GalleryItemGroup
        Dim doc = ToDoc(DocRow(docId))
        If doc Is Nothing Then Return Nothing
        Return New GalleryItemGroup With {.Caption = doc.DocName, .Tag = doc}
    End Function

    ''' <summary>Shows a page the caller has added to the child table (adds the row when it is missing).</summary>
    Public Sub AddPage(ByVal group As GalleryItemGroup, ByVal pageId As Integer, ByVal docId As Integer, ByVal orderId As Double, ByVal fileName As String)
        pageCounter = Math.Max(pageCounter, pageId)
        If Child IsNot Nothing AndAlso PageRow(pageId) Is Nothing Then
            Dim row = Child.NewRow()
            row(ChildTablePKName) = pageId
            row(MasterTablePKName) = docId
            row(PageOrderFieldName) = orderId
            row(FileNameFieldName) = fileName
            Child.Rows.Add(row)
        End If
        FocusTo(docId, pageId)
        LayoutPages()
        canvas.ScrollControlIntoView(canvas)
    End Sub

    Public Sub UpdateDocumentName(ByVal docId As Integer, ByVal name As String)
        Dim row = DocRow(docId)
        If row IsNot Nothing Then row(DocFieldName) = name
        canvas.Invalidate()
    End Sub

    ''' <summary>A page id no page has yet: one more than the highest in use or handed out.</summary>
    Public Function GetMaxPageId() As Integer
        Dim highest = pageCounter
        If Child IsNot Nothing Then
            For Each r In Live(Child.Rows.Cast(Of DataRow)())
                highest = Math.Max(highest, CInt(Num(r(ChildTablePKName))))
            Next
        End If
        Return highest + 1
    End Function

    Public Sub ResetPageCounter(ByVal value As Integer)
        pageCounter = value
    End Sub

    Public Sub ResetDocCounter(ByVal value As Integer)
        docCounter = value
    End Sub
#End Region

#Region "Focus and selection"
    Public Property GetFocusedDocInfo As DocDetails
        Get
            Return ToDoc(DocRow(focusDoc))
        End Get
        Set(ByVal value As DocDetails)
            FocusTo(If(value Is Nothing, -1, value.DocId), -1)
        End Set
    End Property

    Public Property GetFocusedPageInfo As PageDetails
        Get
            Return ToPage(PageRow(focusPage))
        End Get
        Set(ByVal value As PageDetails)
            If value Is Nothing Then FocusTo(focusDoc, -1) Else FocusTo(value.DocId, value.PageId)
        End Set
    End Property

    Public ReadOnly Property GetSelectedDocInfo As ArrayList
        Get
            Dim list As New ArrayList
            For Each d In selDocs
                Dim doc = ToDoc(DocRow(d))
                If doc IsNot Nothing Then list.Add(doc)
            Next
            Return list
        End Get
    End Property

    Public ReadOnly Property GetSelectedPageInfo As ArrayList
        Get
            Dim list As New ArrayList
            For Each p In selPages
                Dim page = ToPage(PageRow(p))
                If page IsNot Nothing Then list.Add(page)
            Next
            Return list
        End Get
    End Property

    Public ReadOnly Property GetSelectedPageCount As Integer
        Get
            Return GetSelectedPageInfo.Count
        End Get
    End Property

    Public ReadOnly Property GetFocusedDocumentPageCount As Integer
        Get
            Return Pages(focusDoc).Count
        End Get
    End Property

    Public ReadOnly Property GetSelectionOn As SelectionOn
        Get
            Return selOn
        End Get
    End Property

    ''' <summary>The focused page's place (1-based) in its document; -1 when no page is focused.</summary>
    Public Property CurrentPagePosition As Short
        Get
            Dim list = Pages(focusDoc)
            Dim i = list.FindIndex(Function(r) CInt(Num(r(ChildTablePKName))) = focusPage)
            Return CShort(If(i < 0, -1, i + 1))
        End Get
        Set(ByVal value As Short)
            Dim list = Pages(focusDoc)
            If value >= 1 AndAlso value <= list.Count Then FocusTo(focusDoc, CInt(Num(list(value - 1)(ChildTablePKName)))) Else FocusTo(focusDoc, -1)
        End Set
    End Property

    Private Sub FocusTo(ByVal docId As Integer, ByVal pageId As Integer, Optional ByVal extend As Boolean = False, Optional ByVal range As Boolean = False)
        Dim previous = ToDoc(DocRow(focusDoc))
        Dim docChanged = docId <> focusDoc
        If Not extend AndAlso Not range Then
            selPages.Clear()
            selDocs.Clear()
        End If
        If range AndAlso pageId >= 0 AndAlso focusPage >= 0 AndAlso docId = focusDoc Then
            Dim list = Pages(docId).Select(Function(r) CInt(Num(r(ChildTablePKName)))).ToList()
            Dim a = list.IndexOf(focusPage), b = list.IndexOf(pageId)
            For i = Math.Min(a, b) To Math.Max(a, b)
                If i >= 0 AndAlso Not selPages.Contains(list(i)) Then selPages.Add(list(i))
            Next
        ElseIf pageId >= 0 Then
            If extend AndAlso selPages.Contains(pageId) Then selPages.Remove(pageId) Else If Not selPages.Contains(pageId) Then selPages.Add(pageId)
        ElseIf docId >= 0 Then
            If extend AndAlso selDocs.Contains(docId) Then selDocs.Remove(docId) Else If Not selDocs.Contains(docId) Then selDocs.Add(docId)
        End If
        focusDoc = docId
        focusPage = pageId
        If pageId >= 0 Then
            selOn = SelectionOn.Page
        ElseIf docId >= 0 Then
            selOn = If(selDocs.Count > 1, SelectionOn.Documents, SelectionOn.Document)
        Else
            selOn = SelectionOn.Gallery
        End If
        canvas.Invalidate()
        If docChanged Then RaiseEvent DocumentFocusChanged(previous, ToDoc(DocRow(docId)))
        RaiseEvent FocusChanged(New FocusArg With {.FocusOn = selOn, .PasteState = (clipPages.Count > 0 OrElse clipDocs.Count > 0) AndAlso Not SetReadOnly})
    End Sub

    Public Sub SetPageFocus(ByVal docId As Integer, ByVal pageId As Integer)
        FocusTo(docId, pageId)
        ScrollToFocus()
    End Sub

    ''' <summary>Scrolls so the given document row (0-based; -1 the focused one) is at the top.</summary>
    Public Sub SetTopRowIndex(ByVal index As Integer)
        Dim all = Docs()
        Dim docId = If(index >= 0 AndAlso index < all.Count, CInt(Num(all(index)(MasterTablePKName))), focusDoc)
        For Each t In tiles
            If TypeOf t.Value Is DocDetails AndAlso DirectCast(t.Value, DocDetails).DocId = docId Then
                canvas.AutoScrollPosition = New Point(0, t.Key.Y - canvas.AutoScrollPosition.Y)
                Exit For
            End If
        Next
    End Sub

    Private Sub ScrollToFocus()
        For Each t In tiles
            Dim hit = (TypeOf t.Value Is PageDetails AndAlso DirectCast(t.Value, PageDetails).PageId = focusPage) OrElse (focusPage < 0 AndAlso TypeOf t.Value Is DocDetails AndAlso DirectCast(t.Value, DocDetails).DocId = focusDoc)
            If hit Then
                Dim r = t.Key
                If r.Y < 0 OrElse r.Bottom > canvas.ClientSize.Height Then canvas.AutoScrollPosition = New Point(0, r.Y - canvas.AutoScrollPosition.Y - 8)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Moves the page focus inside the focused document.</summary>
    Public Sub MovePosition(ByVal where As MoveTo)
        Dim list = Pages(focusDoc).Select(Function(r) CInt(Num(r(ChildTablePKName)))).ToList()
        If list.Count = 0 Then Return
        Dim i = list.IndexOf(focusPage)
        Select Case where
            Case MoveTo.First, MoveTo.FirstPage : i = 0
            Case MoveTo.Previous : i = Math.Max(0, i - 1)
            Case MoveTo.Next, MoveTo.Nextval : i = Math.Min(list.Count - 1, i + 1)
            Case MoveTo.NextFive : i = Math.Min(list.Count - 1, i + 5)
            Case MoveTo.Last, MoveTo.dsLastDocument : i = list.Count - 1
        End Select
        FocusTo(focusDoc, list(Math.Max(0, i)))
        ScrollToFocus()
    End Sub

    ''' <summary>Moves the document focus.</summary>
    Public Sub MoveDocumentPosition(ByVal where As MoveTo)
        Dim list = Docs().Select(Function(r) CInt(Num(r(MasterTablePKName)))).ToList()
        If list.Count = 0 Then Return
        Dim i = list.IndexOf(focusDoc)
        Select Case where
            Case MoveTo.First, MoveTo.FirstPage : i = 0
            Case MoveTo.Previous : i = Math.Max(0, i - 1)
            Case MoveTo.Next, MoveTo.Nextval : i = Math.Min(list.Count - 1, i + 1)
            Case MoveTo.NextFive : i = Math.Min(list.Count - 1, i + 5)
            Case MoveTo.Last, MoveTo.dsLastDocument : i = list.Count - 1
        End Select
        FocusTo(list(Math.Max(0, i)), -1)
        ScrollToFocus()
    End Sub
#End Region

#Region "Page operations"
    ''' <summary>Reloads the thumbnails of the given pages (page ids, or PageDetails) after their files changed.</summary>
    Public Sub UpdateImage(ByVal pageIds As ArrayList)
        For Each item In pageIds
            Dim id = If(TypeOf item Is PageDetails, DirectCast(item, PageDetails).PageId, CInt(item))
            If thumbs.ContainsKey(id) Then
                thumbs(id).Dispose()
                thumbs.Remove(id)
            End If
        Next
        canvas.Invalidate()
    End Sub

    Public Sub ReleaseThumnailMemory()
        For Each t In thumbs.Values
            t.Dispose()
        Next
        thumbs.Clear()
        canvas.Invalidate()
    End Sub

    ''' <summary>Thumbnail size in percent of MaxThumbnailSize.</summary>
    Public Sub ZoomImage(ByVal percent As Integer)
        ZoomLevel = CShort(percent)
    End Sub

    Private Sub RemovePage(ByVal pageId As Integer)
        Dim row = PageRow(pageId)
        If row IsNot Nothing Then row.Delete()
        If thumbs.ContainsKey(pageId) Then
            thumbs(pageId).Dispose()
            thumbs.Remove(pageId)
        End If
        selPages.Remove(pageId)
    End Sub

    ''' <summary>Deletes the given pages (PageDetails or page ids).</summary>
    Public Sub DeletePages(ByVal pages As ArrayList)
        If SetReadOnly Then Return
        For Each item In pages
            RemovePage(If(TypeOf item Is PageDetails, DirectCast(item, PageDetails).PageId, CInt(item)))
        Next
        AfterChange()
    End Sub

    Public Sub DeleteSelectedPages()
        DeletePages(New ArrayList(selPages.ToArray()))
    End Sub

    ''' <summary>Deletes the focused page and every page after it in its document.</summary>
    Public Sub DeletePagesTillEnd()
        If SetReadOnly Then Return
        Dim list = Pages(focusDoc)
        Dim i = list.FindIndex(Function(r) CInt(Num(r(ChildTablePKName))) = focusPage)
        If i < 0 Then Return
        For Each r In list.Skip(i).ToList()
            RemovePage(CInt(Num(r(ChildTablePKName))))
        Next
        AfterChange()
    End Sub

    Public Sub DeleteDocument(ByVal docId As Integer)
        If SetReadOnly Then Return
        For Each r In Pages(docId)
            RemovePage(CInt(Num(r(ChildTablePKName))))
        Next
        Dim row = DocRow(docId)
        If row IsNot Nothing Then row.Delete()
        selDocs.Remove(docId)
        If focusDoc = docId Then focusDoc = -1 : focusPage = -1
        AfterChange()
    End Sub

    Public Sub DeleteSelectedDocuments()
        For Each d In selDocs.ToList()
            DeleteDocument(d)
        Next
    End Sub

    Public Sub DeleteAllEmptyDocument()
        For Each r In Docs()
            Dim id = CInt(Num(r(MasterTablePKName)))
            If Pages(id).Count = 0 Then DeleteDocument(id)
        Next
    End Sub

    ''' <summary>Moves the focused page and the pages after it into a new document placed after this one.</summary>
    Public Sub SplitDocumentFromSelectedPage(ByVal newDocId As Integer, ByVal newDocName As String)
        If SetReadOnly OrElse Master Is Nothing Then Return
        Dim list = Pages(focusDoc)
        Dim i = list.FindIndex(Function(r) CInt(Num(r(ChildTablePKName))) = focusPage)
        If i <= 0 Then Return
        Dim doc = DocRow(focusDoc)
        Dim row = Master.NewRow()
        row(MasterTablePKName) = newDocId
        row(DocFieldName) = newDocName
        row(DocOrderFieldName) = Num(doc(DocOrderFieldName)) + 0.5
        Master.Rows.Add(row)
        Dim n = 1
        For Each r In list.Skip(i)
            r(MasterTablePKName) = newDocId
            r(PageOrderFieldName) = n
            n += 1
        Next
        Renumber()
        docCounter = Math.Max(docCounter, newDocId)
        FocusTo(newDocId, -1)
        AfterChange()
    End Sub

    ''' <summary>Appends the focused document's pages to the previous (or next) document and removes it.</summary>
    Public Sub MergeDocument(ByVal direction As MergeTo)
        If SetReadOnly Then Return
        Dim list = Docs().Select(Function(r) CInt(Num(r(MasterTablePKName)))).ToList()
        Dim i = list.IndexOf(focusDoc)
        Dim j = If(direction = MergeTo.Previous, i - 1, i + 1)
        If i < 0 OrElse j < 0 OrElse j >= list.Count Then Return
        Dim target = list(j)
        Dim targetPages = Pages(target)
        Dim moving = Pages(focusDoc)
        If direction = MergeTo.Previous Then
            Dim n = targetPages.Count + 1
            For Each r In moving
                r(MasterTablePKName) = target
                r(PageOrderFieldName) = n
                n += 1
            Next
        Else
            Dim n = 1
            For Each r In moving.Concat(targetPages).ToList()
                r(MasterTablePKName) = target
                r(PageOrderFieldName) = n
                n += 1
            Next
        End If
        DocRow(focusDoc).Delete()
        FocusTo(target, -1)
        AfterChange()
    End Sub

    ''' <summary>Puts the selected pages (or documents) on the viewer's clipboard; a cut hides them until pasted.</summary>
    Public Sub PerformCutCopyOperation(ByVal mode As CutCopyPasteOperationMode)
        If SetReadOnly Then Return
        clipCut = (mode = CutCopyPasteOperationMode.Cut OrElse mode = CutCopyPasteOperationMode.CutOperation)
        clipPages = New List(Of Integer)
        clipDocs = New List(Of Integer)
        If selOn = SelectionOn.Page Then
            clipPages.AddRange(selPages)
        ElseIf focusDoc >= 0 Then
            clipDocs.AddRange(If(selDocs.Count > 0, selDocs, New List(Of Integer) From {focusDoc}))
        End If
        clipRows = If(Child Is Nothing, Nothing, Child.Clone())
        canvas.Invalidate()
        RaiseEvent FocusChanged(New FocusArg With {.FocusOn = selOn, .PasteState = True})
    End Sub

    ''' <summary>A cut is given up: the pages stay where they were.</summary>
    Public Sub RollbackCutOperation()
        clipPages.Clear()
        clipDocs.Clear()
        clipCut = False
        canvas.Invalidate()
        RaiseEvent FocusChanged(New FocusArg With {.FocusOn = selOn, .PasteState = False})
    End Sub

    ''' <summary>
    ''' Pastes the clipboard. Pages go after the focused page of the focused document (or at its end);
    ''' documents go after the focused document as new documents, the first with newDocId/newDocName.
    ''' Copied pages get new page ids and copies of their files; cut ones move.
    ''' </summary>
    Public Sub PerformPasteOperation(ByVal newDocId As Integer, ByVal newDocName As String)
        If SetReadOnly OrElse Child Is Nothing OrElse (clipPages.Count = 0 AndAlso clipDocs.Count = 0) Then Return
        Dim pastedTo = focusDoc
        If clipPages.Count > 0 Then
            If focusDoc < 0 Then Return
            Dim list = Pages(focusDoc)
            Dim at = list.FindIndex(Function(r) CInt(Num(r(ChildTablePKName))) = focusPage)
            Dim order = If(at < 0, If(list.Count = 0, 0, Num(list(list.Count - 1)(PageOrderFieldName))), Num(list(at)(PageOrderFieldName)))
            Dim stepSize = 1.0 / (clipPages.Count + 1)
            For Each id In clipPages
                order += stepSize
                PastePage(id, focusDoc, order)
            Next
        Else
            Dim doc = DocRow(focusDoc)
            Dim order = If(doc Is Nothing, 0, Num(doc(DocOrderFieldName)))
            Dim nextId = newDocId
            For Each d In clipDocs
                Dim source = DocRow(d)
                If source Is Nothing Then Continue For
                order += 0.01
                Dim target As Integer
                If clipCut Then
                    target = d
                    source(DocOrderFieldName) = order
                Else
                    target = nextId
                    Dim row = Master.NewRow()
                    row(MasterTablePKName) = target
                    row(DocFieldName) = If(target = newDocId, newDocName, CStr(source(DocFieldName)))
                    row(DocOrderFieldName) = order
                    Master.Rows.Add(row)
                    For Each p In Pages(d)
                        PastePage(CInt(Num(p(ChildTablePKName))), target, Num(p(PageOrderFieldName)))
                    Next
                    nextId += 1
                End If
                pastedTo = target
            Next
            docCounter = Math.Max(docCounter, nextId - 1)
        End If
        If clipCut Then
            clipPages.Clear()
            clipDocs.Clear()
        End If
        Renumber()
        AfterChange()
        RaiseEvent PasteOperationPerformed(pastedTo)
    End Sub

    Private Sub PastePage(ByVal pageId As Integer, ByVal docId As Integer, ByVal order As Double)
        Dim source = PageRow(pageId)
        If source Is Nothing Then Return
        If clipCut Then
            source(MasterTablePKName) = docId
            source(PageOrderFieldName) = order
            Return
        End If
        Dim newId = GetMaxPageId()
        pageCounter = newId
        Dim row = Child.NewRow()
        row.ItemArray = source.ItemArray
        row(ChildTablePKName) = newId
        row(MasterTablePKName) = docId
        row(PageOrderFieldName) = order
        Dim file = CStr(source(FileNameFieldName))
        If IO.File.Exists(file) Then
            Dim copy = Path.Combine(Path.GetDirectoryName(file), Path.GetFileNameWithoutExtension(file) & "_" & newId & Path.GetExtension(file))
            IO.File.Copy(file, copy, True)
            row(FileNameFieldName) = copy
        End If
        Child.Rows.Add(row)
    End Sub

    ''' <summary>Page orders become 1, 2, 3 ... in each document; document orders likewise.</summary>
    Private Sub Renumber()
        Dim n = 1
        For Each d In Docs()
            d(DocOrderFieldName) = n
            n += 1
            Dim p = 1
            For Each r In Pages(CInt(Num(d(MasterTablePKName))))
                r(PageOrderFieldName) = p
                p += 1
            Next
        Next
    End Sub

    Private Sub AfterChange()
        If DocRow(focusDoc) Is Nothing Then
            Dim all = Docs()
            focusDoc = If(all.Count > 0, CInt(Num(all(all.Count - 1)(MasterTablePKName))), -1)
        End If
        If PageRow(focusPage) Is Nothing Then focusPage = -1
        LayoutPages()
        FocusTo(focusDoc, focusPage)
    End Sub
#End Region

#Region "Drawing and mouse"
    Private ReadOnly Property ThumbSize As Size
        Get
            Dim w = Math.Max(24, MaxThumbnailSize * mZoom \ 100)
            Dim h = CInt(w * If(AspectRatio.Width > 0, AspectRatio.Height / AspectRatio.Width, 1.3))
            Return New Size(w, h)
        End Get
    End Property

    Private Const HeaderHeight As Integer = 22
    Private Const Gap As Integer = 10

    ''' <summary>Works out where each document header and page tile goes.</summary>
    Private Sub LayoutPages()
        tiles.Clear()
        Dim size = ThumbSize
        Dim width = Math.Max(size.Width + 2 * Gap, canvas.ClientSize.Width)
        Dim y = Gap
        Dim index = 0
        For Each d In Docs()
            Dim doc = ToDoc(d)
            tiles.Add(New KeyValuePair(Of Rectangle, Object)(New Rectangle(Gap, y, width - 2 * Gap, HeaderHeight), doc))
            y += HeaderHeight + 4
            Dim x = Gap
            Dim list = Pages(doc.DocId)
            Dim position = 1
            For Each p In list
                SetIfChanged(p, ImageIndexFieldName, index)
                SetIfChanged(p, PositionFieldName, position)
                index += 1
                position += 1
                If x + size.Width > width - Gap AndAlso x > Gap Then
                    x = Gap
                    y += size.Height + Gap
                End If
                tiles.Add(New KeyValuePair(Of Rectangle, Object)(New Rectangle(x, y, size.Width, size.Height), ToPage(p)))
                x += size.Width + Gap
            Next
            y += If(list.Count > 0, size.Height, 0) + 2 * Gap
        Next
        canvas.AutoScrollMinSize = New Size(0, y)
        canvas.Invalidate()
    End Sub

    Private Shared Sub SetIfChanged(ByVal row As DataRow, ByVal column As String, ByVal value As Integer)
        If row.Table.Columns.Contains(column) AndAlso Not value.Equals(row(column)) Then row(column) = value
    End Sub

    Private Function Thumb(ByVal page As PageDetails) As Image
        Dim image As Image = Nothing
        If thumbs.TryGetValue(page.PageId, image) Then Return image
        Dim size = New Size(MaxThumbnailSize, CInt(MaxThumbnailSize * If(AspectRatio.Width > 0, AspectRatio.Height / AspectRatio.Width, 1.3)))
        Dim bmp As New Bitmap(size.Width, size.Height)
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            Try
                If IO.File.Exists(page.FileName) Then
                    Using stream As New MemoryStream(IO.File.ReadAllBytes(page.FileName)), source = Image.FromStream(stream)
                        Dim scale = Math.Min(size.Width / source.Width, size.Height / source.Height)
                        Dim w = CInt(source.Width * scale), h = CInt(source.Height * scale)
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                        g.DrawImage(source, (size.Width - w) \ 2, (size.Height - h) \ 2, w, h)
                    End Using
                End If
            Catch ex As Exception
                ' A file that is no image shows as a blank page.
            End Try
        End Using
        thumbs(page.PageId) = bmp
        Return bmp
    End Function

    Private Sub PaintCanvas(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim offset = canvas.AutoScrollPosition
        e.Graphics.TranslateTransform(offset.X, offset.Y)
        Dim veil = Color.FromArgb(Math.Max(0, Math.Min(255, CInt(Transparancy))), Color.White)
        For Each t In tiles
            Dim r = t.Key
            If TypeOf t.Value Is DocDetails Then
                Dim doc = DirectCast(t.Value, DocDetails)
                Dim focused = doc.DocId = focusDoc
                Using b As New SolidBrush(If(selDocs.Contains(doc.DocId), Color.LightSteelBlue, If(focused, Color.Gainsboro, Color.WhiteSmoke)))
                    e.Graphics.FillRectangle(b, r)
                End Using
                TextRenderer.DrawText(e.Graphics, doc.DocName & "  (" & Pages(doc.DocId).Count & ")", Font, r, Color.Black, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            Else
                Dim page = DirectCast(t.Value, PageDetails)
                e.Graphics.DrawImage(Thumb(page), r)
                If clipCut AndAlso (clipPages.Contains(page.PageId) OrElse clipDocs.Contains(page.DocId)) Then
                    Using b As New SolidBrush(veil)
                        e.Graphics.FillRectangle(b, r)
                    End Using
                End If
                Dim selected = selPages.Contains(page.PageId)
                Using pen As New Pen(If(page.PageId = focusPage, Color.RoyalBlue, If(selected, Color.CornflowerBlue, Color.Gray)), If(selected OrElse page.PageId = focusPage, 3, 1))
                    e.Graphics.DrawRectangle(pen, r)
                End Using
            End If
        Next
    End Sub

    Private Function HitTest(ByVal location As Point) As Object
        Dim p = New Point(location.X - canvas.AutoScrollPosition.X, location.Y - canvas.AutoScrollPosition.Y)
        For Each t In tiles
            If t.Key.Contains(p) Then Return t.Value
        Next
        Return Nothing
    End Function

    Private Sub CanvasMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        canvas.Focus()
        Dim hit = HitTest(e.Location)
        Dim extend = (ModifierKeys And Keys.Control) = Keys.Control
        Dim range = (ModifierKeys And Keys.Shift) = Keys.Shift
        If TypeOf hit Is PageDetails Then
            Dim page = DirectCast(hit, PageDetails)
            If e.Button = MouseButtons.Left OrElse Not selPages.Contains(page.PageId) Then FocusTo(page.DocId, page.PageId, extend, range)
            If e.Button = MouseButtons.Right Then RaiseEvent PerformPageRightClick(OnScreen(e))
        ElseIf TypeOf hit Is DocDetails Then
            Dim doc = DirectCast(hit, DocDetails)
            If e.Button = MouseButtons.Left OrElse Not selDocs.Contains(doc.DocId) Then FocusTo(doc.DocId, -1, extend)
            If e.Button = MouseButtons.Right Then RaiseEvent PerformDocumentRightClick(OnScreen(e))
        ElseIf e.Button = MouseButtons.Left Then
            FocusTo(-1, -1)
        End If
        OnMouseDown(e)
    End Sub

    ''' <summary>A right click as the right-click events give it: at its point on the screen, where the host opens its menu.</summary>
    Private Function OnScreen(ByVal e As MouseEventArgs) As MouseEventArgs
        Dim p = canvas.PointToScreen(e.Location)
        Return New MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta)
    End Function

    Private Sub CanvasDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim hit = HitTest(e.Location)
        If TypeOf hit Is PageDetails Then RaiseEvent PerformDoubleClick(DirectCast(hit, PageDetails))
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then ReleaseThumnailMemory()
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
