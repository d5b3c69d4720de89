' Partial form class that exposes the IsOpenFromExplorer flag and asks the PDF control to listen
' for its before-show-context-menu event.
Imports PDFSignDll
Imports DevExpress
Imports DevExpress.Pdf
Imports System.Drawing.Printing
Imports DevExpress.Dialogs.Core

Partial Public Class FrmPDFViewer_new
    Inherits DevExpress.XtraEditors.XtraForm


    Public Property IsOpenFromExplorer As Boolean
        Get
            Return _IsOpenFromExplorer
        End Get
        Set(ByVal value As Boolean)
            _IsOpenFromExplorer = value
        End Set
    End Property

    Private Sub RegisterPdfEditorEvents()
        Try


            ' The event name is first converted to an ID, which is kept in a field and passed to
            ' EnableEventListening2.
            eventbeforeShowContextMenu = pdfctrl.Inst.Str2ID("e.beforeShowContextMenu", False)
            pdfctrl.EnableEventListening2(eventbeforeShowContextMenu, True)


        Catch ex As Exception
            ' Errors are logged and swallowed, so a failed registration never reaches the caller.
            DVCommon.ModMain.WriteLogError(, ex)
        End Try

    End Sub

End Class
