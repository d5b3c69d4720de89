Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's menus for what is selected (a tree node or grid rows), dragging tree nodes,
''' the extension filter, exporting the grid's list, and the checks the grid's menus ask.
''' </summary>
Partial Public Class frmMain

    ''' <summary>The formats the grid's list exports to (Export menu of the grid's tool bar).</summary>
    Public Enum ExportType As Short
        CSV = 0
        PDF = 1
        XLS = 2
        XLSX = 3
        XML = 4
        Report = 5
    End Enum

#Region " Menus for the selection "
    ''' <summary>
    ''' The menus for a tree node (the tree has the focus): by the node's kind, and for a folder by
    ''' whether it is checked out and by whom. Without a node, the place the selected tab shows
    ''' decides. strMod is "E" in the explorer, "F" in a folder search.
    ''' </summary>
    Public Sub MenuOnKeyUp(ByVal node As TreeListNode, ByVal strMod As String)
        Try
            Dim strTag As String
            If node IsNot Nothing Then
                strTag = CStr(node.Tag)
            ElseIf tcmain.SelectedTabPage IsNot Nothing AndAlso CStr(tcmain.SelectedTabPage.Tag) <> "" AndAlso Not CStr(tcmain.SelectedTabPage.Tag).StartsWith("<") Then
                strTag = IO.Path.GetFileName(CStr(tcmain.SelectedTabPage.Tag))
            Else
                strTag = "DV"
            End If
            If String.IsNullOrEmpty(strTag) OrElse strTag.Length < 2 Then strTag = "DV"
            Dim strCheck As String = "0"
            If strTag.StartsWith("FD") Then
                Dim strFolder As String = If(node IsNot Nothing, IO.Path.GetFileName(CStr(node("PATH"))), strTag)
                strCheck = CheckOutCode(CStr(DbScalar("SELECT CHECKOUTBY FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0", strFolder)).Trim)
            End If
            MenuEnableDisable(strTag, "S", strCheck, "0", "T", strMod)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The menus for the grid's selected rows: the kind of the first row, one or several, checked
    ''' out and by whom, a shortcut or not, its extension and record type; both the main menus and
    ''' the grid's own pop-up follow it. strMode is "E" in the explorer, "F" in a search.
    ''' </summary>
    Public Sub GridSelectionMenu(ByVal blnRightClick As Boolean, ByVal strMode As String, ByVal strVer As String, ByVal blnKeyboard As Boolean)
        Try
            If gvActiveView Is Nothing OrElse gvActiveView.SelectedRowsCount = 0 Then
                MenuOnKeyUp(trvExplorer.FocusedNode, strMode)
                Exit Sub
            End If
            Dim rows() As Integer = gvActiveView.GetSelectedRows()
            Dim strId As String = CStr(gvActiveView.GetRowCellValue(rows(0), "ID") & "")
            If strId.Length < 2 Then Exit Sub
            Dim strMultiple As String = If(rows.Length > 1, "M", "S")
            Dim strCheck As String = CheckOutCode(CStr(gvActiveView.GetRowCellValue(rows(0), "CHECK OUT") & "").Trim)
            Dim strLink As String = If(CStr(gvActiveView.GetRowCellValue(rows(0), "LINKTO") & "").Trim <> "", "1", "0")
            Dim strName As String = CStr(gvActiveView.GetRowCellValue(rows(0), "NAME") & "")
            Dim strExtension As String = IO.Path.GetExtension(strName)
            Dim strDocType As String = CStr(gvActiveView.GetRowCellValue(rows(0), "DOCTYPE") & "")
            If strDocType = "" Then strDocType = "0"
            MenuEnableDisable(strId, strMultiple, strCheck, "0", "G", strMode, strVer, strDocType)
            MenuEnableDisableGrid(strId, strMultiple, strCheck, strLink, strExtension, strVer, strMode, "A", strDocType)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The check-out code of the menus: 0 not checked out, 1 by this user, 2 by someone else.</summary>
    Private Function CheckOutCode(ByVal strCheckOutBy As String) As String
        If strCheckOutBy = "" OrElse strCheckOutBy = "-1" Then Return "0"
        If String.Equals(strCheckOutBy, strUserId, StringComparison.OrdinalIgnoreCase) Then Return "1"
        Return "2"
    End Function

    ''' <summary>The menus of a row of the local computer's grid: a file or a folder, one or several.</summary>
    Private Sub ClickOnLocalGrid()
        If gvActiveView Is Nothing OrElse gvActiveView.SelectedRowsCount = 0 Then
            LCMenuEnableDisable(2, "E", "S")
            Exit Sub
        End If
        Dim strPath As String = CStr(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows()(0), "PATH") & "")
        Dim strMultiple As String = If(gvActiveView.SelectedRowsCount > 1, "M", "S")
        If IO.Directory.Exists(strPath) Then
            LCMenuEnableDisable(5, "FD", strMultiple)
        Else
            LCMenuEnableDisable(4, "FL", strMultiple)
        End If
    End Sub

    ''' <summary>
    ''' True when the user's own column settings of a folder are empty, so the settings saved for
    ''' all users (UR0000) are read in as well.
    ''' </summary>
    Public Function ToCheck_ALLUSERSetting_Columns(ByVal ds As DataSet) As Boolean
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return True
        Return ds.Tables(0).Select("USERID='" & strUserId.Replace("'", "''") & "'").Length = 0
    End Function
#End Region

#Region " Dragging in the tree "
    ''' <summary>
    ''' What dropping a tree node on another does: a folder dropped on a cabinet or folder the user
    ''' may make folders in is moved (copied with Ctrl); onto itself, into its own branch, onto its
    ''' own parent or anywhere else nothing happens.
    ''' </summary>
    Private Sub DropTreelistNodeEffect(ByVal dragNode As TreeListNode, ByVal targetNode As TreeListNode, ByVal e As DragEventArgs)
        e.Effect = DragDropEffects.None
        If dragNode Is Nothing OrElse targetNode Is Nothing OrElse dragNode Is targetNode Then Exit Sub
        If dragNode.ParentNode Is targetNode Then Exit Sub
        Dim strTarget As String = CStr(targetNode.Tag)
        If Not (strTarget = "DR" OrElse strTarget.StartsWith("FD")) Then Exit Sub
        Dim nodUp As TreeListNode = targetNode
        While nodUp IsNot Nothing
            If nodUp Is dragNode Then Exit Sub
            nodUp = nodUp.ParentNode
        End While
        If Not FileFolderRight(CStr(targetNode("SEID") & ""), CStr(targetNode("OWNERID") & ""), MainModule.RIGHT.NEWFOLDER, IO.Path.GetFileName(CStr(targetNode("PATH")))) Then Exit Sub
        If (e.KeyState And 8) = 8 Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.Move
        End If
    End Sub
#End Region

#Region " Extension filter and export "
    ''' <summary>The extension filter starts over: every kind ticked, the grid unfiltered.</summary>
    Public Sub ResetExtFilter()
        For Each item As BarItem In New BarItem() {mnuFilterWord, mnuFilterExcel, mnuFilterPDF, mnuFilterEmail, mnuFilterText, mnuFilterImg, mnuFilterOther}
            If TypeOf item Is BarCheckItem Then CType(item, BarCheckItem).Checked = True
        Next
        If gvActiveView IsNot Nothing Then gvActiveView.ActiveFilterString = ""
    End Sub

    ''' <summary>
    ''' Exports the list a grid shows into a folder the user picks (CSV, PDF, XLS, XLSX, XML), the
    ''' file named after the tab; Report shows it in the print preview.
    ''' </summary>
    Private Sub GridExport(ByVal gdPrint As DevExpress.XtraGrid.GridControl, ByVal type As ExportType)
        Try
            Dim link As New DevExpress.XtraPrinting.PrintableComponentLink(New DevExpress.XtraPrinting.PrintingSystem())
            link.Component = gdPrint
            link.Landscape = True
            link.CreateDocument()
            If type = ExportType.Report Then
                link.ShowPreview()
                Exit Sub
            End If
            If FBDRepLocation.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim strName As String = tcmain.SelectedTabPage.Text
            For Each c As Char In IO.Path.GetInvalidFileNameChars()
                strName = strName.Replace(c, "_"c)
            Next
            Dim strFile As String = IO.Path.Combine(FBDRepLocation.SelectedPath, strName & "." & type.ToString.ToLowerInvariant)
            Select Case type
                Case ExportType.CSV : link.PrintingSystem.ExportToCsv(strFile)
                Case ExportType.PDF : link.PrintingSystem.ExportToPdf(strFile)
                Case ExportType.XLS : link.PrintingSystem.ExportToXls(strFile)
                Case ExportType.XLSX : link.PrintingSystem.ExportToXlsx(strFile)
                Case ExportType.XML
                    Dim dt As DataTable = CType(gdPrint.DataSource, DataTable).Copy
                    For Each col As DataColumn In New ArrayList(dt.Columns)
                        If col.DataType Is GetType(Object) Then dt.Columns.Remove(col)
                    Next
                    dt.TableName = "Document"
                    dt.WriteXml(strFile)
            End Select
            XtraMessageBoxShow(Message("A270"))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub XtraMessageBoxShow(ByVal strText As String)
        DevExpress.XtraEditors.XtraMessageBox.Show(Me, strText, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region

End Class
