' Builds and handles the PDF editor's stamp menu, and edits properties of the object selected in
' the VSPDFEdit control. Stamp definitions are read from the PDFSTAMP table into menu items whose
' Tag packs colour, flags and text. A shared click handler unpacks that Tag, formats the stamp
' text with the current user, date and time, and asks the control to create a design stamp. Other
' handlers push values from spin edits, a font dialog and text boxes into the selection, each
' between beginUpdate and endUpdate. Every page's text can also be extracted to a temporary file
' opened in Notepad, and a Color can be packed into an ARGB number.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports VSPDFEditorX
Imports System.IO
Imports DVCommon
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Functions"

    Private Sub GenerateStampMenu()
        Try
            ' Both menus are cleared first so that rebuilding after the custom stamp dialog closes
            ' replaces the items rather than adding a second copy.
            Me.tbtnstamp.ItemLinks.Clear()
            Me.mnuStamp.ItemLinks.Clear()

            ' The Customize button and the two submenus are added to both the toolbar button and
            ' the menu, so both lists share the same items. Stamps placed in the submenus
            ' therefore appear in both.
            StampItem = New BarButtonItem
            StampItem.Caption = My.Resources.PDFEditor_Customize
            ' StampItem_ItemClick matches this tag case-insensitively to open the custom stamp
            ' dialog instead of placing a stamp.
            StampItem.Tag = "Customize"
            tbtnstamp.AddItem(StampItem)
            mnuStamp.AddItem(StampItem)
            AddHandler StampItem.ItemClick, AddressOf StampItem_ItemClick

            StampsubItemStatic = New BarSubItem
            StampsubItemStatic.Caption = My.Resources.PDFEditor_Static
            StampsubItemStatic.Tag = "Static"
            tbtnstamp.AddItem(StampsubItemStatic)
            mnuStamp.AddItem(StampsubItemStatic)

            StampsubItemDynamic = New BarSubItem
            StampsubItemDynamic.Caption = My.Resources.PDFEditor_Dyanamic
            StampsubItemDynamic.Tag = "Dynamic"
            tbtnstamp.AddItem(StampsubItemDynamic)
            mnuStamp.AddItem(StampsubItemDynamic)

            Dim dt As DataTable = New DataTable
            ' Each PDFSTAMP row becomes one stamp item. An empty table leaves only Customize and
            ' two empty submenus.
            dt = objDB.cmdDataTable("SELECT * FROM PDFSTAMP")
            Dim strText As String
            For i As Int16 = 0 To dt.Rows.Count - 1
                StampItem = New BarButtonItem
                strText = dt.Rows(i)("STAMPTEXT")
                ' The three flags pick one of seven resource format strings. For example, USEUSER
                ' and USETIME true with USEDATE false uses CustomStamp3 with the text, the user's
                ' full name and a time such as "03:45 PM". With no flag set the caption is the raw
                ' text. Date and time are taken when the menu is built, so the caption only
                ' previews the layout.
                If CBool(dt.Rows(i)("USEUSER")) = True Then
                    If CBool(dt.Rows(i)("USEDATE")) = True Then
                        If CBool(dt.Rows(i)("USETIME")) = True Then
                            strText = String.Format(My.Resources.CustomStamp1, strText, strUserFullName, Today.ToShortDateString, Format(Now, "hh:mm tt"))
                        Else
                            strText = String.Format(My.Resources.CustomStamp2, strText, strUserFullName, Today.ToShortDateString)
                        End If
                    Else
                        If CBool(dt.Rows(i)("USETIME")) = True Then
                            strText = String.Format(My.Resources.CustomStamp3, strText, strUserFullName, Format(Now, "hh:mm tt"))
                        Else
                            strText = String.Format(My.Resources.CustomStamp7, strText, strUserFullName)
                        End If
                    End If
                Else
                    If CBool(dt.Rows(i)("USEDATE")) = True Then
                        If CBool(dt.Rows(i)("USETIME")) = True Then
                            strText = String.Format(My.Resources.CustomStamp4, strText, Today.ToShortDateString, Format(Now, "hh:mm tt"))
                        Else
                            strText = String.Format(My.Resources.CustomStamp5, strText, Today.ToShortDateString)
                        End If
                    Else
                        If CBool(dt.Rows(i)("USETIME")) = True Then
                            strText = String.Format(My.Resources.CustomStamp6, strText, Format(Now, "hh:mm tt"))
                        Else
                            strText = strText
                        End If
                    End If
                End If
                StampItem.Caption = strText
                ' Tag packs the row as colour~user~date~time~text, for example
                ' "1~True~False~True~Approved", since CBool concatenates as True or False.
                ' StampItem_ItemClick splits it back by position, so the field order must match
                ' there.
                StampItem.Tag = dt.Rows(i)("STAMPCOLOR") & "~" & CBool(dt.Rows(i)("USEUSER")) & "~" & CBool(dt.Rows(i)("USEDATE")) & "~" & CBool(dt.Rows(i)("USETIME")) & "~" & dt.Rows(i)("STAMPTEXT")
                ' ISSYSTEM rows go under Static; all others go under Dynamic.
                If CBool(dt.Rows(i)("ISSYSTEM")) Then
                    StampsubItemStatic.AddItem(StampItem)
                Else
                    StampsubItemDynamic.AddItem(StampItem)
                End If
                AddHandler StampItem.ItemClick, AddressOf StampItem_ItemClick
            Next
            ' ItemLinks(1) is the Static submenu, so this draws a separator between Customize and
            ' the submenus. The test counts table rows, not menu links.
            If dt.Rows.Count > 1 Then
                Me.tbtnstamp.ItemLinks(1).BeginGroup = True
                Me.mnuStamp.ItemLinks(1).BeginGroup = True
            End If
            dt.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub StampItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            ' Customize opens the dialog and rebuilds the menu only when it returns OK. The Exit
            ' Sub keeps its tag from reaching the split below.
            Select Case e.Item.Tag.ToUpper(Cl_En)
                Case "CUSTOMIZE"
                    Dim frmPdfStamp As New frmPdfCustomStamp
                    If frmPdfStamp.ShowDialog = Windows.Forms.DialogResult.OK Then
                        GenerateStampMenu()
                    End If
                    frmPdfStamp.Dispose()
                    Exit Sub
            End Select
            ' The split limit of 5 keeps any "~" inside the stamp text in the last element, so
            ' "0~True~True~False~A~B" yields the text "A~B".
            Dim strPosition() As String = e.Item.Tag.ToString.Split(New Char() {"~"c}, 5)
            Dim strText As String = strPosition(4).ToString
            ' Formatting mirrors GenerateStampMenu, but the date and time are taken at click time.
            ' A line break is appended to the base text before formatting, unlike the menu
            ' caption.
            If strPosition(1).ToString.ToUpper(Cl_En) = "TRUE" Then
                If strPosition(2).ToString.ToUpper(Cl_En) = "TRUE" Then
                    If strPosition(3).ToString.ToUpper(Cl_En) = "TRUE" Then
                        strText = String.Format(My.Resources.CustomStamp1, strText & vbNewLine, strUserFullName, Today.ToShortDateString, Format(Now, "hh:mm tt"))
                    Else
                        strText = String.Format(My.Resources.CustomStamp2, strText & vbNewLine, strUserFullName, Today.ToShortDateString)
                    End If
                Else
                    If strPosition(3).ToString.ToUpper(Cl_En) = "TRUE" Then
                        strText = String.Format(My.Resources.CustomStamp3, strText & vbNewLine, strUserFullName, Format(Now, "hh:mm tt"))
                    Else
                        strText = String.Format(My.Resources.CustomStamp7, strText & vbNewLine, strUserFullName)
                    End If
                End If
            Else
                If strPosition(2).ToString.ToUpper(Cl_En) = "TRUE" Then
                    If strPosition(3).ToString.ToUpper(Cl_En) = "TRUE" Then
                        strText = String.Format(My.Resources.CustomStamp4, strText & vbNewLine, Today.ToShortDateString, Format(Now, "hh:mm tt"))
                    Else
                        strText = String.Format(My.Resources.CustomStamp5, strText & vbNewLine, Today.ToShortDateString)
                    End If
                Else
                    If strPosition(3).ToString.ToUpper(Cl_En) = "TRUE" Then
                        strText = String.Format(My.Resources.CustomStamp6, strText & vbNewLine, Format(Now, "hh:mm tt"))
                    Else
                        strText = strText
                    End If
                End If
            End If
            ' Colour codes 0, 1 and 2 give red, green and blue text on white. Any other code
            ' matches no case, and no stamp is created. The first argument is the same text with
            ' two leading spaces.
            Select Case strPosition(0).ToString
                Case "0"
                    AxVSPDFEdit1.CreateDesignStampEx("  " & strText, strText, RGB(255, 0, 0), RGB(255, 255, 255), RGB(255, 255, 255))
                Case "1"
                    AxVSPDFEdit1.CreateDesignStampEx("  " & strText, strText, RGB(0, 150, 0), RGB(255, 255, 255), RGB(255, 255, 255))
                Case "2"
                    AxVSPDFEdit1.CreateDesignStampEx("  " & strText, strText, RGB(0, 0, 255), RGB(255, 255, 255), RGB(255, 255, 255))
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub mnuAllPagesExtract_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExtracttextAll.ItemClick, mnuAllPagesExtract.ItemClick
        Dim proc As Process
        Try
            WaitCursor()
            Dim strText As New System.Text.StringBuilder
            Dim intStartPage As Int16
            ' The current page is saved because the loop moves CurrentPage through every page to
            ' read it; it is restored after endUpdate.
            intStartPage = AxVSPDFEdit1.CurrentPage
            AxVSPDFEdit1.beginUpdate()
            ' Pages are numbered from 1 to pageCount. Each page's text is followed by five line
            ' breaks to separate pages in the output.
            For i As Integer = 1 To AxVSPDFEdit1.pageCount
                AxVSPDFEdit1.CurrentPage = i
                strText.Append(AxVSPDFEdit1.getPageText)
                strText.AppendLine()
                strText.AppendLine()
                strText.AppendLine()
                strText.AppendLine()
                strText.AppendLine()
            Next
            AxVSPDFEdit1.endUpdate()
            AxVSPDFEdit1.CurrentPage = intStartPage
            ' GetTempFileName creates an empty, uniquely named file, which is overwritten here and
            ' then passed to Notepad. This code does not delete the file.
            Dim strTempFile As String = Path.GetTempFileName
            Dim Filewrite As New StreamWriter(strTempFile)
            Filewrite.WriteLine(strText)
            Filewrite.Close()
            DefaultCursorSB()
            proc = Process.Start("notepad.exe", strTempFile)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Single style values map directly. A combined value such as 3 (bold plus italic) falls to
    ''' Case Else and keeps its style flags.
    ''' </summary>
    Private Function GetFontStyle(ByVal intStyle As Integer) As FontStyle
        Try
            Select Case intStyle
                Case 0
                    Return FontStyle.Regular
                Case 1
                    Return FontStyle.Bold
                Case 2
                    Return FontStyle.Italic
                Case 4
                    Return FontStyle.Underline
                Case 8
                    Return FontStyle.Strikeout
                Case Else
                    ' And 15 keeps only the four style bits. For example, 19 becomes 3 (bold plus
                    ' italic), and higher bits are dropped.
                    Return CType(intStyle And 15, FontStyle)
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function

    Private Sub btnFontStyle_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnfontstyle.ButtonClick
        Try
            ' Only text objects are edited. Any other selection, or none, leaves the dialog
            ' unopened.
            Dim ot As VSPDFTextObj = TryCast(AxVSPDFEdit1.getSelectionObject(), VSPDFTextObj)
            If ot IsNot Nothing Then
                Dim fontDlg As New FontDialog
                ' The dialog opens showing the selection's current font, with its stored style
                ' converted through GetFontStyle.
                fontDlg.Font = New Font(ot.fontName, ot.fontSize, GetFontStyle(ot.fontStyle))
                If fontDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.btnfontstyle.Text = fontDlg.Font.Name
                    AxVSPDFEdit1.beginUpdate()
                    ot.fontName = fontDlg.Font.Name
                    ot.fontSize = fontDlg.Font.Size
                    ' The FontStyle enum is written back as its flag value, so Bold plus Italic is
                    ' stored as 3, which GetFontStyle reads back as Bold plus Italic.
                    ot.fontStyle = fontDlg.Font.Style
                    AxVSPDFEdit1.endUpdate()
                    ' Refreshes the location and size fields from the selection after the font
                    ' change.
                    FillLocation_Size(AxVSPDFEdit1.getSelectionObject)
                End If
                fontDlg.Dispose()
            End If
            ot = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub spnht_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnwd.KeyDown, spnht.KeyDown, spnY.KeyDown, spnx.KeyDown
        Try
            ' Enter applies the values without leaving the field. The Validating handler below
            ' applies the same bounds when focus leaves any of the four spin edits.
            If e.KeyCode = Keys.Enter Then
                objpdf = AxVSPDFEdit1.getSelectionObject()
                If objpdf IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    ' setBounds takes two corners, so position plus size gives the far corner. For
                    ' example, x=10, y=20, width 100 and height 50 give (10, 20, 110, 70). All
                    ' four edits are read together, whichever one changed.
                    objpdf.setBounds(Me.spnx.EditValue, Me.spnY.EditValue, Me.spnx.EditValue + Me.spnwd.EditValue, Me.spnY.EditValue + Me.spnht.EditValue)
                    AxVSPDFEdit1.endUpdate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub spnht_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles spnwd.Validating, spnht.Validating, spnY.Validating, spnx.Validating
        Try
            ' Same update as the Enter key handler. Any selected object is resized, not only text.
            objpdf = AxVSPDFEdit1.getSelectionObject()
            If objpdf IsNot Nothing Then
                AxVSPDFEdit1.beginUpdate()
                objpdf.setBounds(Me.spnx.EditValue, Me.spnY.EditValue, Me.spnx.EditValue + Me.spnwd.EditValue, Me.spnY.EditValue + Me.spnht.EditValue)
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub spnchrspc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnchrspc.KeyDown
        Try
            Dim ot As VSPDFTextObj
            If e.KeyCode = Keys.Enter Then
                ot = TryCast(AxVSPDFEdit1.getSelectionObject(), VSPDFTextObj)
                If ot IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    ' Character spacing applies only to a text selection. Enter and Validating
                    ' share this assignment.
                    ot.charSpacing = spnchrspc.EditValue
                    AxVSPDFEdit1.endUpdate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub spnchrspc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles spnchrspc.Validating
        Try
            Dim ot As VSPDFTextObj
            ot = TryCast(AxVSPDFEdit1.getSelectionObject(), VSPDFTextObj)
            If ot IsNot Nothing Then
                AxVSPDFEdit1.beginUpdate()
                ot.charSpacing = spnchrspc.EditValue
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub spnWordspc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnWordspc.KeyDown
        Try
            Dim ot As VSPDFTextObj
            If e.KeyCode = Keys.Enter Then
                ot = TryCast(AxVSPDFEdit1.getSelectionObject(), VSPDFTextObj)
                If ot IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    ' Same pattern as character spacing, writing word spacing instead.
                    ot.wordSpacing = spnWordspc.EditValue
                    AxVSPDFEdit1.endUpdate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub spnWordspc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles spnWordspc.Validating
        Try
            Dim ot As VSPDFTextObj
            ot = TryCast(AxVSPDFEdit1.getSelectionObject(), VSPDFTextObj)
            If ot IsNot Nothing Then
                AxVSPDFEdit1.beginUpdate()
                ot.wordSpacing = spnWordspc.EditValue
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub txttitle_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtappcontents.Validating, txtsubject.Validating, txttitle.Validating
        Try
            ' All three fields are written together, whichever box lost focus, so the annotation
            ' mirrors all three text boxes. Selections that are not annotations are skipped.
            Dim ra As VSPDFAnnotationObj = TryCast(AxVSPDFEdit1.getSelectionObject(), VSPDFAnnotationObj)
            If ra IsNot Nothing Then
                AxVSPDFEdit1.beginUpdate()
                ra.contents = Me.txtappcontents.Text
                ra.title = Me.txttitle.Text
                ra.Subject = Me.txtsubject.Text
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Function ColorToUInteger(ByVal clr As Color)
        Try
            Dim res As String
            ' Hex drops leading zeros, so each component is padded to two digits to keep eight hex
            ' digits in A, R, G, B order. For example, A=255, R=0, G=128, B=10 gives "FF00800A".
            Dim alpha As String = Hex(clr.A)
            If alpha.Length < 2 Then alpha = "0" & alpha

            Dim rHex As String = Hex(clr.R)
            If rHex.Length < 2 Then rHex = "0" & rHex

            Dim gHex As String = Hex(clr.G)
            If gHex.Length < 2 Then gHex = "0" & gHex

            Dim bHex As String = Hex(clr.B)
            If bHex.Length < 2 Then bHex = "0" & bHex

            res = alpha + rHex + gHex + bHex
            ' "00FFFFFF" is the ARGB of Color.Transparent, which maps to 0 here. Other values are
            ' parsed as a Long, so "FF00800A" gives 4278222858.
            If res = "00FFFFFF" Then
                Return (0)
            End If
            Return Long.Parse(res, System.Globalization.NumberStyles.HexNumber)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            ' On failure the error is logged and 0 is returned, the same value as transparent.
            Return 0
        End Try
    End Function

#End Region

End Class
