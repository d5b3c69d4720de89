Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

''' <summary>
''' Puts the pages of a PDF file in another order: the pages are listed, moved up, down, to the
''' top or the bottom, or the whole order reversed; OK writes the file with its pages in the listed
''' order. Written from its caller, the PDF editor's Reorder (New(the saved file, blnReadOnly),
''' which reloads the file after OK).
''' </summary>
Public Class frmPDFReorderAdv
    Inherits XtraForm

    Private ReadOnly strFile As String
    Friend ReadOnly lstPages As New ListBoxControl
    Friend ReadOnly btnTop As New SimpleButton
    Friend ReadOnly btnUp As New SimpleButton
    Friend ReadOnly btnDown As New SimpleButton
    Friend ReadOnly btnBottom As New SimpleButton
    Friend ReadOnly btnReverse As New SimpleButton
    Friend ReadOnly btnOK As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton

    ''' <summary>strPath: the PDF file; blnReadOnly: the order is only shown.</summary>
    Public Sub New(ByVal strPath As String, ByVal blnReadOnly As Boolean)
        strFile = strPath
        Text = strDVTitleClient & " - Reorder pages"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 320)
        lstPages.SetBounds(12, 12, 180, 260)
        Dim captions() As String = {"Top", "Up", "Down", "Bottom", "Reverse"}
        Dim buttons() As SimpleButton = {btnTop, btnUp, btnDown, btnBottom, btnReverse}
        For i As Integer = 0 To buttons.Length - 1
            buttons(i).Text = captions(i)
            buttons(i).SetBounds(204, 12 + i * 32, 84, 24)
            buttons(i).Enabled = Not blnReadOnly
        Next
        btnOK.Text = "OK"
        btnOK.Enabled = Not blnReadOnly
        btnOK.SetBounds(132, 284, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(213, 284, 75, 24)
        Controls.AddRange(New Control() {lstPages, btnTop, btnUp, btnDown, btnBottom, btnReverse, btnOK, btnCancel})
        CancelButton = btnCancel
        AddHandler Load, AddressOf frmPDFReorderAdv_Load
        AddHandler btnTop.Click, Sub() MoveTo(0)
        AddHandler btnUp.Click, Sub() MoveTo(lstPages.SelectedIndex - 1)
        AddHandler btnDown.Click, Sub() MoveTo(lstPages.SelectedIndex + 1)
        AddHandler btnBottom.Click, Sub() MoveTo(lstPages.Items.Count - 1)
        AddHandler btnReverse.Click, AddressOf btnReverse_Click
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    ''' <summary>The file's pages, "Page 1" ... in their order (the item's value is the page's number in the file).</summary>
    Private Sub frmPDFReorderAdv_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Using doc As PdfDocument = PdfReader.Open(strFile, PdfDocumentOpenMode.Import)
                For i As Integer = 1 To doc.PageCount
                    lstPages.Items.Add(New PageItem(i))
                Next
            End Using
            If lstPages.Items.Count > 0 Then lstPages.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            XtraMessageBox.Show(Me, Message("A43"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            btnOK.Enabled = False
        End Try
    End Sub

    Private Class PageItem
        Public ReadOnly Page As Integer
        Public Sub New(ByVal intPage As Integer)
            Page = intPage
        End Sub
        Public Overrides Function ToString() As String
            Return "Page " & Page
        End Function
    End Class

    ''' <summary>The selected page is moved to position intTo (it stays selected).</summary>
    Friend Sub MoveTo(ByVal intTo As Integer)
        Dim intFrom As Integer = lstPages.SelectedIndex
        If intFrom < 0 OrElse intTo < 0 OrElse intTo >= lstPages.Items.Count OrElse intTo = intFrom Then Exit Sub
        Dim item As Object = lstPages.Items(intFrom)
        lstPages.Items.RemoveAt(intFrom)
        lstPages.Items.Insert(intTo, item)
        lstPages.SelectedIndex = intTo
    End Sub

    Private Sub btnReverse_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim items As New List(Of Object)
        For Each item As Object In lstPages.Items
            items.Insert(0, item)
        Next
        lstPages.Items.Clear()
        For Each item As Object In items
            lstPages.Items.Add(item)
        Next
    End Sub

    ''' <summary>The file is written again with its pages in the listed order.</summary>
    Friend Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim bytes() As Byte
            Using source As PdfDocument = PdfReader.Open(strFile, PdfDocumentOpenMode.Import)
                Using target As New PdfDocument
                    For Each item As PageItem In lstPages.Items
                        target.AddPage(source.Pages(item.Page - 1))
                    Next
                    Using ms As New MemoryStream
                        target.Save(ms, False)
                        bytes = ms.ToArray
                    End Using
                End Using
            End Using
            File.WriteAllBytes(strFile, bytes)
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
