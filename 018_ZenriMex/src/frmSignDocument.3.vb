' Manages signature and initials annotations in the document viewer. When a tagged embedded-image
' annotation is resized, its height is recomputed from its width. Escape cancels any pending
' rectangle drawing and returns the viewer to pan mode. The form keeps a two-column log table for
' certification entries, and it can clear the field-placement flags and count annotations.
' Exceptions are written to the UI-layer error log instead of being raised.
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports MelranexBL
Imports DVCommon.ModMain
Imports DevExpress.Utils
Imports GdPicture10
Imports GdPicture10.Annotations
Imports System.Drawing.Imaging
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports DVCommon
Imports OpenVault

Partial Public Class frmSignDocument
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Declarations "
#End Region
#Region "Gdpicture Events"
    Private Sub GdViewerSign_AnnotationResized(ByVal AnnotationIdx As Integer) Handles GdViewerSign.AnnotationResized
        Try
            Dim ann As Annotation = GdViewerSign.GetAnnotationManager().GetAnnotationFromIdx(AnnotationIdx)
            ' Only embedded-image annotations are adjusted, matched by their full type name; other
            ' annotation types keep whatever size the user dragged.
            If (ann.[GetType]().ToString() = "GdPicture10.Annotations.AnnotationEmbeddedImage") Then
                If ann.Tag = "SIGN" Then
                    Dim Wdpi As Double = GdViewerSign.VerticalResolution
                    ' Signatures keep a 2.5:1 width-to-height ratio, snapped to whole pixels:
                    ' width 5 at 96 dpi gives 480/2.5 = 192 px, so the height becomes 192/96 = 2.
                    Dim newpxWidth As Integer = CInt((ann.Width * Wdpi) / 2.5)
                    ann.Height = CSng(newpxWidth / Wdpi)
                ElseIf ann.Tag = "INIT" Then
                    Dim Wdpi As Double = GdViewerSign.VerticalResolution
                    ' Initials are kept square, with the height snapped to a whole pixel: width
                    ' 1.01 at 96 dpi gives 96.96, which rounds to 97 px, so the height is about
                    ' 1.0104.
                    Dim newpxWidth As Integer = CInt((ann.Width * Wdpi))
                    ann.Height = CSng(newpxWidth / Wdpi)
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub
    Private Sub GdViewerSign_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GdViewerSign.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                Clear_Rectangle_Booleans()
                GdViewerSign.MouseMode = ViewerMouseMode.MouseModePan
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub
#End Region
#Region "Log "
    Private Sub createtablelog()
        Try
            ' This must run before addlog, which writes to these two columns; otherwise the row
            ' assignment fails and the error is only logged.
            dtlog.Columns.Add("CERTIFY", Type.GetType("System.Int16"))
            dtlog.Columns.Add("REASON", Type.GetType("System.String"))

        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub
    Private Sub addlog(icertify As Integer, reason As String)
        Try
            Dim row As DataRow = dtlog.NewRow()
            row("CERTIFY") = icertify
            row("REASON") = reason
            dtlog.Rows.Add(row)
            ' Commits the new row right away, so the table shows no pending additions.
            dtlog.AcceptChanges()
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub
#End Region

#Region "Methods"
    Private Sub ResetAllbooleans()
        Try
            ' Turns off all eleven field-placement flags, so no field type stays selected for the
            ' next click.
            blnsign = False
            blnsign_initials = False
            blnsign_name = False
            blnsign_email = False
            blncross = False
            blncheckbox = False
            blnsign_comp = False
            blnsign_firstnm = False
            blnsign_lastnm = False
            blnsign_text = False
            blnsign_title = False

        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub
    Private Sub IncrementCounter()
        cntrannot += 1
    End Sub

#End Region
End Class
