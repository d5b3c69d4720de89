Imports DevExpress.Utils
Imports DevExpress.XtraBars

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tbtnCancelReqmenulink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSignReqSUmmarymenulink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSignCertificate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSignCertificate_1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imglstMainBase As ImageCollection
    Friend WithEvents imglstmain As ImageList
    Friend WithEvents tbtnSignReqFind As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnopenmenulink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DvPDFViewer1 As DVDevPDFViewer.PDFViewer
    Friend WithEvents tbWFNotes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents txtScale As System.Windows.Forms.TextBox
    Friend WithEvents tbtnProfileSearchs As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnAdvSearch As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnNewFolder As BarButtonItem
    Friend WithEvents mnuArchiveDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popArchiveGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTreeArchive As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTreeUnarchive As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popUnachiveGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFilesbycabinetbyDate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem34 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFilesaddedbyUser As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFilesByProfile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem35 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem36 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuFilterWord As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFilterExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFilterPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFilterEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFilterText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFilterImg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFilterOther As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupExtFilter As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnExtFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmCompare As DevExpress.XtraBars.BarSubItem

End Class
