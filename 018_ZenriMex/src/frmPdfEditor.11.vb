Imports VSPDFEditorX

''' <summary>
''' The PDF editor's property panel for a selected object: the groups the object has, and a link's
''' action (a page of the document to go to, or an address to open) set from the panel.
''' </summary>
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shows the groups of properties the selected object has: place and size always, pen and fill
    ''' for shapes, the font for text, the picture for images, title, subject, contents, icon and
    ''' opacity for annotations, the action for links; the file's properties are hidden.
    ''' </summary>
    Private Sub PropertyGroups(ByRef objpdf As IVSPDFObj)
        Try
            Dim blnLink As Boolean = TypeOf objpdf Is IVSPDFLinkAnnotationObj
            grpProperty.Visible = False
            grpLocSize.Visible = True
            grpLink.Visible = blnLink
            grpAnnotation.Visible = TypeOf objpdf Is IVSPDFAnnotationObj AndAlso Not blnLink
            grpFont.Visible = TypeOf objpdf Is IVSPDFTextObj
            grpImage.Visible = TypeOf objpdf Is IVSPDFImageObj
            grpOther.Visible = TypeOf objpdf Is IVSPDFRectangleObj OrElse TypeOf objpdf Is IVSPDFEllipseObj OrElse TypeOf objpdf Is IVSPDFPathObj
            If grpFont.Visible Then FillTextObject(objpdf)
            If grpAnnotation.Visible Then
                Dim ra As VSPDFAnnotationObj = TryCast(objpdf, VSPDFAnnotationObj)
                If ra IsNot Nothing Then
                    txttitle.Text = ra.title
                    txtsubject.Text = ra.Subject
                    txtappcontents.Text = ra.contents
                End If
                ' Tag 0 keeps this assignment from being written back to the annotation.
                TrackBarControl1.Tag = 0
                TrackBarControl1.EditValue = CType(objpdf, IVSPDFAnnotationObj).Opacity
                cmbIconType.Enabled = TypeOf objpdf Is IVSPDFTextAnnotationObj
                If cmbIconType.Enabled Then cmbIconType.Text = CType(objpdf, IVSPDFTextAnnotationObj).IconType
            End If
            If blnLink Then
                Dim objLink As IVSPDFLinkAnnotationObj = CType(objpdf, IVSPDFLinkAnnotationObj)
                cmbLinkAction.SelectedIndex = If(String.IsNullOrEmpty(objLink.URL), 0, 1)
                spnPages.EditValue = Math.Max(1, objLink.Page)
                txtURL.Text = objLink.URL
                pnlPage.Visible = cmbLinkAction.SelectedIndex = 0
                pnlURL.Visible = Not pnlPage.Visible
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>The selected link goes to the page in spnPages, or opens the address in txtURL, as cmbLinkAction says.</summary>
    Private Sub SetLinkAction()
        Try
            Dim objLink As IVSPDFLinkAnnotationObj = TryCast(AxVSPDFEdit1.getSelectionObject, IVSPDFLinkAnnotationObj)
            If objLink Is Nothing Then Exit Sub
            AxVSPDFEdit1.beginUpdate()
            If cmbLinkAction.SelectedIndex = 1 Then
                objLink.URL = txtURL.Text.Trim
                objLink.Page = 0
            Else
                objLink.Page = Math.Min(Math.Max(1, CInt(spnPages.EditValue)), AxVSPDFEdit1.pageCount)
                objLink.URL = ""
            End If
            AxVSPDFEdit1.endUpdate()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub frmPdfEditor_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' frmobjpdfeditor always points to the most recently activated editor window (its Find works on it).
        frmobjpdfeditor = Me
    End Sub

    Private Sub spnPages_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles spnPages.Validating, txtURL.Validating
        SetLinkAction()
    End Sub

    Private Sub spnPages_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles spnPages.KeyDown, txtURL.KeyDown
        If e.KeyCode = Keys.Return Then SetLinkAction()
    End Sub

End Class
