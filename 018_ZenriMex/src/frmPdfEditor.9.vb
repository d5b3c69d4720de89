' Pushes values from the property editors (pen width, pen color, fill color, rectangle roundness,
' annotation opacity, text-annotation icon) onto whatever object AxVSPDFEdit1 currently reports as
' selected. Each handler reads the selection fresh into the shared objpdf field and branches on
' the object's interface type. It wraps the change in beginUpdate/endUpdate so the control applies
' it as one update. Most editors apply their value on their change or validation event and again
' when Return is pressed. Failures go to WriteLog and are shown in a message box only when
' show_error is set. FillFileProperties swaps the side panel to document metadata, and the
' remaining handlers switch the viewer tool or crop pages through a dialog.
Imports VSPDFEditorX
Imports System.Drawing
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DVCommon

Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Applies the spinner width when the field validates on losing focus, and e.Cancel is never
    ''' set, so focus always moves on. Text objects take the width as strokePenWidth, while
    ''' ellipses, rectangles and paths take it through the pen returned by getPen. Math.Round with
    ''' zero digits uses .NET's default to-even rounding, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private Sub spnPenWd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles spnPenWd.Validating
        Try
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.beginUpdate()
                ' The inner Finally guarantees endUpdate runs even if a setter throws, keeping the
                ' control's begin/end calls paired before the outer Catch logs the error.
                Try
                If TypeOf objpdf Is VSPDFTextObj Then
                    Dim tobj As VSPDFTextObj = objpdf
                    tobj.strokePenWidth = Math.Round(spnPenWd.EditValue, 0)
                ElseIf TypeOf objpdf Is IVSPDFEllipseObj Or TypeOf objpdf Is IVSPDFRectangleObj Or TypeOf objpdf Is IVSPDFPathObj Then
                    Dim objPen As IVSPDFPenObj
                    objPen = objpdf.getPen
                    objPen.Width = Math.Round(spnPenWd.EditValue, 0)
                End If
                Finally
                    AxVSPDFEdit1.endUpdate()
                End Try
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same width update as the Validating handler, but on Return, so Enter applies
    ''' the value without leaving the field. Every other key is ignored.
    ''' </summary>
    Private Sub spnPenWd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spnPenWd.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Return Then
                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    Try
                    If TypeOf objpdf Is VSPDFTextObj Then
                        Dim tobj As VSPDFTextObj = objpdf
                        tobj.strokePenWidth = Math.Round(spnPenWd.EditValue, 0)
                    ElseIf TypeOf objpdf Is IVSPDFEllipseObj Or TypeOf objpdf Is IVSPDFRectangleObj Or TypeOf objpdf Is IVSPDFPathObj Then
                        Dim objPen As IVSPDFPenObj
                        objPen = objpdf.getPen
                        objPen.Width = Math.Round(spnPenWd.EditValue, 0)
                    End If
                    Finally
                        AxVSPDFEdit1.endUpdate()
                    End Try
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fires on every change of the pen color picker, so each pick repaints the selection
    ''' immediately. ColorToUInteger turns the picker's value into the unsigned color the control's
    ''' properties take.
    ''' </summary>
    Private Sub clrpnclr_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles clrpnclr.EditValueChanged
        Try
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.beginUpdate()
                If TypeOf objpdf Is VSPDFTextObj Then
                    Dim tobj As VSPDFTextObj = objpdf
                    ' For text objects the pen color means the outline, strokeColor, not the glyph
                    ' fill.
                    tobj.strokeColor = ColorToUInteger(clrpnclr.EditValue)
                ElseIf TypeOf objpdf Is IVSPDFEllipseObj Or TypeOf objpdf Is IVSPDFRectangleObj Or TypeOf objpdf Is IVSPDFPathObj Then
                    Dim objPen As IVSPDFPenObj
                    objPen = objpdf.getPen
                    objPen.Color = ColorToUInteger(clrpnclr.EditValue)
                End If
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies the current pen color on Return, which also covers the case where the picker's
    ''' value has not changed since the last edit.
    ''' </summary>
    Private Sub clrpnclr_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles clrpnclr.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Return Then
                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    If TypeOf objpdf Is VSPDFTextObj Then
                        Dim tobj As VSPDFTextObj = objpdf
                        tobj.strokeColor = ColorToUInteger(clrpnclr.EditValue)
                    ElseIf TypeOf objpdf Is IVSPDFEllipseObj Or TypeOf objpdf Is IVSPDFRectangleObj Or TypeOf objpdf Is IVSPDFPathObj Then
                        Dim objPen As IVSPDFPenObj
                        objPen = objpdf.getPen
                        objPen.Color = ColorToUInteger(clrpnclr.EditValue)
                    End If
                    AxVSPDFEdit1.endUpdate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each change of the fill color picker, using the same selection and type checks as
    ''' the pen color handler, so only text, ellipse, rectangle and path selections are affected.
    ''' </summary>
    Private Sub clrflclr_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles clrflclr.EditValueChanged
        Try
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.beginUpdate()
                ' Fill is set through the brush from getBrush for ellipses, rectangles and paths,
                ' and directly as fillColor for text objects.
                If TypeOf objpdf Is VSPDFTextObj Then
                    Dim tobj As VSPDFTextObj = objpdf
                    tobj.fillColor = ColorToUInteger(clrflclr.EditValue)
                ElseIf TypeOf objpdf Is IVSPDFEllipseObj Or TypeOf objpdf Is IVSPDFRectangleObj Or TypeOf objpdf Is IVSPDFPathObj Then
                    Dim objBrush As IVSPDFSolidBrushObj
                    objBrush = objpdf.getBrush
                    objBrush.Color = ColorToUInteger(clrflclr.EditValue)
                End If
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies the fill color on Return, following the same branches as the change handler
    ''' above.
    ''' </summary>
    Private Sub clrflclr_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles clrflclr.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Return Then
                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    If TypeOf objpdf Is VSPDFTextObj Then
                        Dim tobj As VSPDFTextObj = objpdf
                        tobj.fillColor = ColorToUInteger(clrflclr.EditValue)
                    ElseIf TypeOf objpdf Is IVSPDFEllipseObj Or TypeOf objpdf Is IVSPDFRectangleObj Or TypeOf objpdf Is IVSPDFPathObj Then
                        Dim objBrush As IVSPDFSolidBrushObj
                        objBrush = objpdf.getBrush
                        objBrush.Color = ColorToUInteger(clrflclr.EditValue)
                    End If
                    AxVSPDFEdit1.endUpdate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only rectangles have a roundness. For any other selection, beginUpdate/endUpdate still run
    ''' but nothing changes. The spinner value is rounded to a whole number the same way the pen
    ''' width is.
    ''' </summary>
    Private Sub spnRoundness_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles spnRoundness.EditValueChanged
        Try
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.beginUpdate()
                If TypeOf objpdf Is IVSPDFRectangleObj Then
                    Dim tobj As IVSPDFRectangleObj = objpdf
                    tobj.Roundness = Math.Round(spnRoundness.EditValue, 0)
                End If
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Return-key counterpart of the roundness change handler. It rounds and applies the spinner
    ''' value only when a rectangle is selected.
    ''' </summary>
    Private Sub spnRoundness_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spnRoundness.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Return Then
                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    If TypeOf objpdf Is IVSPDFRectangleObj Then
                        Dim tobj As IVSPDFRectangleObj = objpdf
                        tobj.Roundness = Math.Round(spnRoundness.EditValue, 0)
                    End If
                    AxVSPDFEdit1.endUpdate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The Tag works as a one-shot guard. While Tag is anything other than 1, including Nothing,
    ''' the first value change is swallowed and only sets Tag to 1. After that, every change applies
    ''' the opacity. Setting Tag to another value therefore suppresses exactly one following change.
    ''' </summary>
    Private Sub TrackBarControl1_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBarControl1.EditValueChanged
        Try
            If TrackBarControl1.Tag = 1 Then
                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    If TypeOf objpdf Is IVSPDFAnnotationObj Then
                        ' The trackbar value is passed to Opacity unscaled, so the trackbar's
                        ' range is exactly the range that reaches the annotation.
                        CType(objpdf, IVSPDFAnnotationObj).Opacity = TrackBarControl1.EditValue
                    End If
                    AxVSPDFEdit1.endUpdate()
                End If
            Else
                TrackBarControl1.Tag = 1
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The icon is set by name from the combo's display text. Only text annotations are changed,
    ''' and any other selection is left alone.
    ''' </summary>
    Private Sub cmbIconType_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbIconType.SelectedIndexChanged
        Try
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.beginUpdate()
                If TypeOf objpdf Is IVSPDFTextAnnotationObj Then
                    CType(objpdf, IVSPDFTextAnnotationObj).IconType = cmbIconType.Text
                End If
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' blnFill decides whether the document metadata and permission fields are reloaded. The
    ''' current page height and width are refreshed on every call. The "#.00" format forces two
    ''' decimals but no leading zero, so 612 shows as "612.00" and 0.5 as ".50".
    ''' </summary>
    Private Sub FillFileProperties(ByVal blnFill As Boolean)
        Try
            ' Hides every object-specific group so that only the file property group remains
            ' visible when grpProperty is shown below.
            grpOther.Visible = False
            grpImage.Visible = False
            grpFont.Visible = False
            grpAnnotation.Visible = False
            grpLocSize.Visible = False
            grpLink.Visible = False
            If blnFill Then
                txtauthor.Text = AxVSPDFEdit1.getAuthor
                txtcrt.Text = AxVSPDFEdit1.getCreator
                txtkeywrds.Text = AxVSPDFEdit1.getKeywords
                txtprod.Text = AxVSPDFEdit1.getProducer
                txtsub.Text = AxVSPDFEdit1.getSubject
                txttitle.Text = AxVSPDFEdit1.getTitle
                ' canCopy and canPrint are shown as the localized yes/no resource strings rather
                ' than as True/False.
                txtcancopy.Text = IIf(AxVSPDFEdit1.canCopy, My.Resources.App_Yes, My.Resources.App_No)
                txtcanPrnt.Text = IIf(AxVSPDFEdit1.canPrint, My.Resources.App_Yes, My.Resources.App_No)
                txtflname.Text = AxVSPDFEdit1.Filename
            End If
            txtPHt.Text = Format(AxVSPDFEdit1.currentPageHeight, "#.00")
            txtPWd.Text = Format(AxVSPDFEdit1.currentPageWidth, "#.00")
            grpProperty.Visible = True
            dcpnlProperty.Text = My.Resources.PDFEditor_FileProp
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Switches the viewer to the vsvtPDFEElement tool and turns hyperlinks on together, so the
    ''' link button leaves both settings in place for the following clicks.
    ''' </summary>
    Private Sub tbtnFileLink_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFileLink.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSPDFEditorX.TxVSViewerTool.vsvtPDFEElement
            AxVSPDFEdit1.enableHyperlinks = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles both btnCropPage and btnCrop. The Using block disposes the dialog whether or not it
    ''' was confirmed. Pages are cropped only when the dialog returns OK. The page list string and
    ''' margins are passed in the order top, left, bottom, right, and that order must be kept if the
    ''' call changes.
    ''' </summary>
    Private Sub btnCropPage_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCropPage.ItemClick, btnCrop.ItemClick
        Try
            Using frmPgs As New frmPDFCropPages(False)
            If frmPgs.ShowDialog() = Windows.Forms.DialogResult.OK Then
                AxVSPDFEdit1.cropPages(frmPgs.strPageList, frmPgs.Topmargin, frmPgs.leftmargin, frmPgs.bottommargin, frmPgs.rightmargin)
            End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmbLinkAction_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbLinkAction.SelectedIndexChanged
    End Sub

End Class
