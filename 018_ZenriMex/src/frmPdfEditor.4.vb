' Implements the PDF editor form's handlers for selection, keys, passwords, saving, printing,
' searching and cutting, and loads the selected object's geometry, pen, fill and text settings
' into the property panel editors. The embedded editor control raises selection, key and password
' events. Each selection change goes through FillObjectProperies, which stores the selection in
' the objpdf field that the F4 handler later reads. Toolbar and popup items call the control's
' save, print, search and clipboard methods. Most handlers catch every exception, write it to the
' log and show it only when show_error is set.
Imports System.IO
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports VSPDFEditorX
Imports System.Management
Imports System.Globalization
Imports System.Data.SqlClient

Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reads the object's bounding box and loads the four spin editors with height (bottom minus
    ''' top), width (right minus left), X (left) and Y (top), each rounded to a whole number. Each
    ''' editor has its own Try, so if one assignment throws, only that editor is disabled and the
    ''' others are still filled.
    ''' </summary>
    Private Sub FillLocation_Size(ByRef objpdf As IVSPDFObj)
        Try
            If objpdf Is Nothing Then Return
            Dim left, top, right, bottom As Double
            ' getBounds returns the four edges through its ByRef arguments. For example, left
            ' 10.4, top 20.6, right 110.4 and bottom 70.6 give width 100, height 50, X 10 and Y
            ' 21.
            objpdf.getBounds(left, top, right, bottom)
            Try
                spnht.EditValue = Math.Round(bottom - top, 0)
                spnht.Enabled = True
            Catch ex As Exception
                spnht.Enabled = False
            End Try
            Try
                spnwd.EditValue = Math.Round(right - left, 0)
                spnwd.Enabled = True
            Catch ex As Exception
                spnwd.Enabled = False
            End Try
            Try
                spnx.EditValue = Math.Round(left, 0)
                spnx.Enabled = True
            Catch ex As Exception
                spnx.Enabled = False
            End Try
            Try
                spnY.EditValue = Math.Round(top, 0)
                spnY.Enabled = True
            Catch ex As Exception
                spnY.Enabled = False
            End Try
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Runs on every selection change. It stores the control's current selection in the form-level
    ''' objpdf field, then fills the editors in this order: geometry, pen colour, pen width and fill
    ''' colour, followed by the property groups and the panel caption.
    ''' </summary>
    Private Sub FillObjectProperies()
        Try
            objpdf = AxVSPDFEdit1.getSelectionObject()
            If Not objpdf Is Nothing Then
                FillLocation_Size(objpdf)
                'Pen Color
                Try
                    ' Hex turns the pen's integer colour into a hex string without leading zeros,
                    ' and decrypt_color splits that string into ARGB parts.
                    clrpnclr.EditValue = decrypt_color(Hex(objpdf.getPen.Color))
                    clrpnclr.Enabled = True
                Catch ex As Exception
                    clrpnclr.Enabled = False
                End Try
                'Pen Width
                Try
                    spnPenWd.EditValue = objpdf.getPen.Width
                    spnPenWd.Enabled = True
                Catch ex As Exception
                    spnPenWd.Enabled = False
                End Try
                'Fill Color
                Try
                    ' A brush colour of 0 is shown as Transparent rather than being passed to
                    ' decrypt_color.
                    If objpdf.getBrush.Color = 0 Then
                        clrflclr.EditValue = System.Drawing.Color.Transparent
                    Else
                        clrflclr.EditValue = decrypt_color(Hex(objpdf.getBrush.Color))
                    End If
                    clrflclr.Enabled = True
                Catch ex As Exception
                    clrflclr.Enabled = False
                End Try
                PropertyGroups(objpdf)
                SetPropertyWindowCaption(objpdf)
            Else
                ' With nothing selected, the panel falls back to the file-level properties.
                FillFileProperties(False)
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Builds the property panel caption from the object's interface type. The TypeOf checks run in
    ''' order, so an object that implements more than one of these interfaces gets the first name
    ''' that matches. A highlight annotation gets an empty name. A type not listed leaves ObjName as
    ''' Nothing, which concatenates as an empty string, so the caption then ends in an empty bracket
    ''' pair.
    ''' </summary>
    Private Sub SetPropertyWindowCaption(ByRef objpdf As IVSPDFObj)
        Dim ObjName As String
        Try
            If TypeOf objpdf Is IVSPDFHighlightAnnotationObj Then
                ObjName = ""
            ElseIf TypeOf objpdf Is IVSPDFTextAnnotationObj Then
                ObjName = "Text Annotation"
            ElseIf TypeOf objpdf Is IVSPDFStampAnnotationObj Then
                ObjName = "Stamp Annotation"
            ElseIf TypeOf objpdf Is IVSPDFEllipseObj Then
                ObjName = "Ellipse"
            ElseIf TypeOf objpdf Is IVSPDFRectangleObj Then
                ObjName = "Rectangle"
            ElseIf TypeOf objpdf Is IVSPDFPathObj Then
                ObjName = "PATH"
            ElseIf TypeOf objpdf Is IVSPDFImageObj Then
                ObjName = "Image"
            ElseIf TypeOf objpdf Is IVSPDFTextObj Then
                ObjName = "Text"
            ElseIf TypeOf objpdf Is IVSPDFLinkAnnotationObj Then
                ObjName = "Link"
            End If
            dcpnlProperty.Text = My.Resources.PDFEditor_ObjProp & " " & "[ " & ObjName & " ]"
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Loads the font name, font colour and character and word spacing from a text object. The
    ''' assignment to VSPDFTextObj is an implicit conversion, so passing a non-text object throws
    ''' there, and the outer handler logs the exception.
    ''' </summary>
    Private Sub FillTextObject(ByRef objpdf As IVSPDFObj)
        Try
            Dim objtxt As VSPDFTextObj = objpdf
            'Font Name
            Try
                btnfontstyle.Text = objtxt.fontName
                btnfontstyle.Enabled = True
            Catch ex As Exception
                btnfontstyle.Enabled = False
            End Try
            'Font Clor
            Try
                clrFont.EditValue = decrypt_color(Hex(objtxt.fillColor))
                clrFont.Enabled = True
            Catch ex As Exception
                clrFont.Enabled = False
            End Try
            ' Character and word spacing share one Try, so a failure reading either value disables
            ' only the character-spacing editor.
            Try
                spnchrspc.EditValue = Math.Round(objtxt.charSpacing, 0)
                spnWordspc.EditValue = Math.Round(objtxt.wordSpacing, 0)
                spnchrspc.Enabled = True
            Catch ex As Exception
                spnchrspc.Enabled = False
            End Try
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Lets the user pick an image file and loads it into the selected object, but only if that
    ''' object is an image. The file name is shown in the button edit even when the selection is not
    ''' an image.
    ''' </summary>
    Private Sub btnImgFrmFile_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnImgFrmFile.ButtonClick
        Try
            Dim ofd As New OpenFileDialog
            If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                btnImgFrmFile.Text = ofd.FileName
                Dim objImg As VSPDFImageObj = TryCast(AxVSPDFEdit1.getSelectionObject(), VSPDFImageObj)
                If Not objImg Is Nothing Then
                    ' beginUpdate and endUpdate are paired in Try/Finally, so the control leaves
                    ' update mode even if loadFromFile throws.
                    AxVSPDFEdit1.beginUpdate()
                    Try
                        objImg.loadFromFile(ofd.FileName)
                    Finally
                        AxVSPDFEdit1.endUpdate()
                    End Try
                End If
            End If
            ofd.Dispose()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' When blnNewStamp is set, the next selection that is an annotation gets the current user's
    ''' full name as its title. The flag is then cleared whether or not the selection was an
    ''' annotation, so only one selection change is checked.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnSelectionChanged
        Try
            If blnNewStamp Then
                Dim objStamp As VSPDFAnnotationObj = TryCast(AxVSPDFEdit1.getSelectionObject(), IVSPDFAnnotationObj)
                If Not objStamp Is Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    objStamp.title = strUserFullName
                    AxVSPDFEdit1.endUpdate()
                End If
                blnNewStamp = False
            End If

            ' The properties are refreshed after the title is set, so the panel shows the updated
            ' object.
            FillObjectProperies()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' F4 opens the property panel only for the object types listed below. Any other selected type,
    ''' including link annotations, makes the handler return without changing the panel. F4 with
    ''' nothing selected shows the file properties. Escape and Delete hide the sliding panel.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnKeyPress(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnKeyPressEvent) Handles AxVSPDFEdit1.OnKeyPress
        Try
            If e.key = Keys.F4 Then 'Is it 'F4' key
                If Not objpdf Is Nothing Then
                    ' The empty branches only filter types: a match falls through to the panel
                    ' code, and anything else reaches Exit Sub.
                    If TypeOf objpdf Is IVSPDFTextObj Then
                    ElseIf TypeOf objpdf Is IVSPDFRectangleObj Then
                    ElseIf TypeOf objpdf Is IVSPDFEllipseObj Then
                    ElseIf TypeOf objpdf Is IVSPDFHighlightAnnotationObj Then
                    ElseIf TypeOf objpdf Is IVSPDFTextAnnotationObj Then
                    ElseIf TypeOf objpdf Is IVSPDFEllipseObj Then
                    ElseIf TypeOf objpdf Is IVSPDFImageObj Then
                    ElseIf TypeOf objpdf Is IVSPDFStampAnnotationObj Then
                    ElseIf TypeOf objpdf Is IVSPDFPathObj Then
                    Else
                        Exit Sub
                    End If
                    ' An auto-hidden panel is set to Visible and then straight back to AutoHide,
                    ' so it keeps its auto-hide docking. A panel in any other state is simply made
                    ' Visible.
                    If dcpnlProperty.Visibility = DockVisibility.AutoHide Then
                        dcpnlProperty.Visibility = DockVisibility.Visible
                        dcpnlProperty.Visibility = DockVisibility.AutoHide
                        Exit Sub
                    Else
                        dcpnlProperty.Visibility = DockVisibility.Visible
                        Exit Sub
                    End If
                Else
                    FillFileProperties(False)
                    dcpnlProperty.Visibility = DockVisibility.AutoHide
                    Exit Sub
                End If
            ElseIf e.key = Keys.Escape Then
                dcpnlProperty.HideSliding()
                ' Escape also clears blnCamera, along with hiding the panel.
                blnCamera = False
                Exit Sub
                'Delete Key
            ElseIf e.key = Keys.Delete Then
                dcpnlProperty.HideSliding()
                Exit Sub
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Answers the control's request for a document password. If blnpswd is set, the trimmed text
    ''' from the password form's first textbox is used; otherwise the password is set to an empty
    ''' string.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnOpenPassword(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnOpenPasswordEvent) Handles AxVSPDFEdit1.OnOpenPassword
        Try
            If blnpswd Then
                e.password = objfrmpswd.Textbox1.Text.Trim
            Else
                e.password = ""
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub setViewTool_None()
        Try
            ' Resets the viewer tool so no interactive tool stays active; the print handler calls
            ' this before printing.
            AxVSPDFEdit1.ViewerTool = VSPDFEditorX.TxVSViewerTool.vspdviewNone
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Turns a hex colour string, as produced by Hex, into a Color by reading from the right: the
    ''' last two digits are blue, the two before are green, then red, then alpha. Any digits that
    ''' are missing count as zero, and a missing alpha becomes 255. A length outside 1 to 8, or a
    ''' parse error, reaches the end without a Return, so the function gives the default Color
    ''' value.
    ''' </summary>
    Private Function decrypt_color(ByVal value As String) As Color
        Dim c, r, g, b As String
        Try
            ' The single digit "0" that Hex returns for zero is widened to eight zeros, so it
            ' takes the 8-digit path with alpha 0.
            If value = "0" Then value = "00000000"
            Dim length As Integer = value.Length
            Select Case length
                Case 1
                    ' For one or two digits the whole value is blue. For example, "7F" gives b =
                    ' "127" and the colour (255, 0, 0, 127). Prefixing Chr(48), a "0", to short
                    ' results does not change the number that FromArgb receives after
                    ' string-to-integer conversion.
                    c = "255" : r = "00" : g = "00" : b = CInt(Long.Parse(value, NumberStyles.HexNumber)) : If b.Length < 2 Then b = Chr(48) & b
                    Return Color.FromArgb(c, r, g, b)
                Case 2
                    c = "255" : r = "00" : g = "00" : b = CInt(Long.Parse(value, NumberStyles.HexNumber)) : If b.Length < 2 Then b = Chr(48) & b
                    Return Color.FromArgb(c, r, g, b)
                Case 3
                    ' For three digits the first digit is green and the last two are blue. For
                    ' example, "A0F" gives green 10 and blue 15, with alpha 255.
                    c = "255" : r = "00" : g = CInt(Long.Parse(value.Substring(0, 1), NumberStyles.HexNumber)) : If g.Length < 2 Then g = Chr(48) & g
                    b = CInt(Long.Parse(value.Substring(1, 2), NumberStyles.HexNumber)) : If b.Length < 2 Then b = Chr(48) & b
                    Return Color.FromArgb(c, r, g, b)
                Case 4
                    c = "255" : r = "00" : g = CInt(Long.Parse(value.Substring(0, 2), NumberStyles.HexNumber)) : If g.Length < 2 Then g = Chr(48) & g
                    b = CInt(Long.Parse(value.Substring(2, 2), NumberStyles.HexNumber)) : If b.Length < 2 Then b = Chr(48) & b
                    Return Color.FromArgb(c, r, g, b)
                Case 5
                    c = "255" : r = CInt(Long.Parse(value.Substring(0, 1), NumberStyles.HexNumber)) : If r.Length < 2 Then r = Chr(48) & r
                    g = CInt(Long.Parse(value.Substring(1, 2), NumberStyles.HexNumber)) : If g.Length < 2 Then g = Chr(48) & g
                    b = CInt(Long.Parse(value.Substring(3, 2), NumberStyles.HexNumber)) : If b.Length < 2 Then b = Chr(48) & b
                    Return Color.FromArgb(c, r, g, b)
                Case 6
                    ' For six digits the full RGB is read. For example, "FF8000" gives r 255, g
                    ' 128 and b 0, with alpha 255.
                    c = "255" : r = CInt(Long.Parse(value.Substring(0, 2), NumberStyles.HexNumber)) : If r.Length < 2 Then r = Chr(48) & r
                    g = CInt(Long.Parse(value.Substring(2, 2), NumberStyles.HexNumber)) : If g.Length < 2 Then g = Chr(48) & g
                    b = CInt(Long.Parse(value.Substring(4, 2), NumberStyles.HexNumber)) : If b.Length < 2 Then b = Chr(48) & b
                    Return Color.FromArgb(c, r, g, b)
                Case 7
                    c = CInt(Long.Parse(value.Substring(0, 1), NumberStyles.HexNumber)) : If c.Length < 2 Then c = Chr(48) & c
                    r = CInt(Long.Parse(value.Substring(1, 2), NumberStyles.HexNumber)) : If r.Length < 2 Then r = Chr(48) & r
                    g = CInt(Long.Parse(value.Substring(3, 2), NumberStyles.HexNumber)) : If g.Length < 2 Then g = Chr(48) & g
                    b = CInt(Long.Parse(value.Substring(5, 2), NumberStyles.HexNumber)) : If b.Length < 2 Then b = Chr(48) & b
                    Return Color.FromArgb(c, r, g, b)
                Case 8
                    ' For eight digits the first pair is alpha. For example, "80FF0000" gives the
                    ' colour (128, 255, 0, 0).
                    c = CInt(Long.Parse(value.Substring(0, 2), NumberStyles.HexNumber)) : If c.Length < 2 Then c = Chr(48) & c
                    r = CInt(Long.Parse(value.Substring(2, 2), NumberStyles.HexNumber)) : If r.Length < 2 Then r = Chr(48) & r
                    g = CInt(Long.Parse(value.Substring(4, 2), NumberStyles.HexNumber)) : If g.Length < 2 Then g = Chr(48) & g
                    b = CInt(Long.Parse(value.Substring(6, 2), NumberStyles.HexNumber)) : If b.Length < 2 Then b = Chr(48) & b
                    Return Color.FromArgb(c, r, g, b)
                Case Else
            End Select
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Creates the find window once and reuses it. blnfrmfind records that it has been created, and
    ''' Owner = Me ties it to this form. Later clicks only show and focus the existing window.
    ''' </summary>
    Private Sub btnSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSearch.ItemClick, tbtnsearch.ItemClick
        Try
            If blnfrmfind = False Then
                objFrmFind = New frmpdfFind
                objFrmFind.Owner = Me
                blnfrmfind = True
            End If
            objFrmFind.Show()
            objFrmFind.Focus()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Saves the document to strfladrs with a wait cursor on both the form and the control.
    ''' ClickSaveButton is set only after SaveEx returns without throwing. The Finally block
    ''' restores the cursors in either case.
    ''' </summary>
    Private Sub btnsave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnsave.ItemClick, tbtnSave.ItemClick
        Try
            Me.UseWaitCursor = True
            AxVSPDFEdit1.UseWaitCursor = True
            AxVSPDFEdit1.SaveEx(strfladrs, 1)
            ClickSaveButton = True
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        Finally
            AxVSPDFEdit1.UseWaitCursor = False
            Me.UseWaitCursor = False
        End Try
    End Sub
    Private Sub btnprint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnprint.ItemClick, tbtnPrint.ItemClick
        Dim objfrmPrint As New frmpdfPrinter
        Try
            setViewTool_None()
            ' While blnPrintOptions is False, an options dialog runs first. Its first radio choice
            ' prints the current page and its second the selected pages; any other index leaves
            ' printWhat unchanged. Ticking chkPrint sets blnPrintOptions, so later prints skip the
            ' options dialog and go straight to the printer dialog.
            If blnPrintOptions = False Then
                If objfrmPrint.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If objfrmPrint.rgpPrint.SelectedIndex = 0 Then
                        AxVSPDFEdit1.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.vsprintCurrentPage
                    ElseIf objfrmPrint.rgpPrint.SelectedIndex = 1 Then
                        AxVSPDFEdit1.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.vsprintSelectedPages
                    End If
                    blnPrintOptions = objfrmPrint.chkPrint.Checked
                    AxVSPDFEdit1.printer.printWithDialog()
                End If
            Else
                AxVSPDFEdit1.printer.printWithDialog()
            End If
            ' The audit event is added after the If in every path, including when the options
            ' dialog is cancelled.
            AddEvent(IO.Path.GetFileName(strFullParentIDPath), AuditEvent.PrintPreview, "", AuditAccess.Access, 2)
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        Finally
            ' The options form is created before the Try and disposed in Finally, so it is
            ' released on every path.
            objfrmPrint.Dispose()
        End Try
    End Sub
    Private Sub btnProperties_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnProperties.ItemClick
        Try
            ' Shows the file properties in the panel and sets the panel to auto-hide.
            FillFileProperties(False)
            dcpnlProperty.Visibility = DockVisibility.AutoHide
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub Btnexit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Btnexit.ItemClick
        Me.Close()
    End Sub
    ''' <summary>
    ''' Cuts to the clipboard only when something is selected. The property panel is hidden
    ''' immediately either way, because the cut object no longer matches the panel's contents.
    ''' </summary>
    Private Sub btncut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btncut.ItemClick, tbtncut.ItemClick, popupCut.ItemClick
        Try
            Dim objcut As IVSPDFObj = AxVSPDFEdit1.getSelectionObject
            If Not objcut Is Nothing Then
                AxVSPDFEdit1.CutToClipboard()
            End If
            dcpnlProperty.HideImmediately()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

End Class
