''' <summary>
''' The ids of the PDF-XChange editor's command bars and panes as the editor (frmPDFEditor_X) and the
''' viewer (FrmPDFViewer_new) index them in their nIDS: the bars (menu bar, standard, file, view,
''' page zoom, page navigation, content editing, page layout, document options, commenting,
''' measurement, properties, launch application, add-ons, forms), then the panes (thumbnails,
''' bookmarks, contents, attachments, signatures, comments, layers, named destinations,
''' properties, search).
''' </summary>
Friend Module PdfXChangeEditorIds
    Private ReadOnly IdNames() As String = {"cmdbar.menubar", "cmdbar.standard", "cmdbar.file", "cmdbar.view", "cmdbar.pageZoom", "cmdbar.pageNav",
        "cmdbar.contentEditing", "cmdbar.pageLayout", "cmdbar.docOptions", "cmdbar.commenting", "cmdbar.measurement", "cmdbar.properties",
        "cmdbar.launchApp", "cmdbar.addon", "cmdbar.form", "pageThumbnailsView", "bookmarksView", "contentsView", "attachmentsView",
        "signaturesView", "commentsView", "layersView", "pdfNamedDestsView", "propertiesView", "searchView"}

    ''' <summary>The ids (Str2ID) of the bars and panes above in the editor instance inst.</summary>
    Friend Function PdfXChangeIDs(ByVal inst As PDFXEdit.IPXV_Inst) As Integer()
        Return Array.ConvertAll(IdNames, Function(strName) inst.Str2ID(strName, True))
    End Function
End Module
