' Gives the form a PDF processor whose events can be handled, and a write-only property for
' passing in a section string.
Imports DVCommon
Imports System.Drawing.Printing
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraPrinting
Imports DevExpress.Pdf
Imports DevExpress.XtraEditors.Repository
Imports Microsoft.Office.Interop.Outlook
Imports DevExpress.Office.History


Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Starts as Nothing; WithEvents lets Handles clauses bind to whichever processor gets assigned
    ''' here.
    ''' </summary>
    Private WithEvents processor As DevExpress.Pdf.PdfDocumentProcessor


    ''' <summary>
    ''' Callers can set the section through this property but cannot read it back.
    ''' </summary>
    Public WriteOnly Property setSection() As String
        Set(ByVal val As String)
            strSectionIn = val
        End Set
    End Property
End Class
