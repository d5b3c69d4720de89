' Reverts a check-out for the item focused in the explorer tree or for every row selected in the
' active grid, then refreshes icons, cells, the information panel and menus. UndoCheckOut reads
' the shared flag blnClickOnGrid to pick the source and collects the targets. For each target it
' checks that the item exists and that the user either holds the check-out or has the
' undo-check-out right, then hands a data row to CLSCHECKINCHECKOUT.UNDOCHECKOUT. Refused items
' are gathered into one warning shown after the loop.
Imports System.IO
Imports System.Windows.Forms
Imports DVCommon.ModMain
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports System.Windows
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit
Imports System.Drawing.Imaging
Imports DevExpress.XtraSpellChecker
Imports System.Collections.Generic
Imports System.Net.Mail
Imports TwoFactorAuth.Net
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports PDFSignDll.PFXSign

Partial Public Class clsFile
    ''' <summary>
    ''' Shared across calls and emptied at the start of each UndoCheckOut, before
    ''' GetDepend_Files_Folders is given the grid selection.
    ''' </summary>
    Private Shared arrdepend_files_Names As New ArrayList

    ''' <summary>
    ''' Returns True when the pass completes, even if some items were skipped or refused, and False
    ''' only after an exception has been logged and, if show_error is set, shown.
    ''' </summary>
    Public Shared Function UndoCheckOut() As Boolean

        Dim ownerid, seid As String
        Dim arrList As New ArrayList
        Dim i As Short
        Dim fname As String
        Dim fext As String
        Dim objCheckCheckout As New CLSCHECKINCHECKOUT(False, "", "")
        Dim arr As Array
        ' chkRights becomes False when any item fails both the holder check and the rights check.
        ' Together with the shared blnGlbCheckRights, set to True just below, it decides whether
        ' the warning appears after the loop.
        Dim chkRights As Boolean = True

        blnGlbCheckRights = True

        Try
            arrdepend_files_Names.Clear()
            If blnClickOnGrid = False Then
                ' In tree mode the list holds one element, so the loop runs once. That element is
                ' never read, because the focused node is queried again inside the loop.
                Dim a(0) As String
                a(0) = CStr(objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("PATH")))
                arrList.Add(a)
            Else
                ' Grid mode stores row handles, which later index cells and the DataRow of each
                ' selected row.
                arr = objMain.gvActiveView.GetSelectedRows
                arrList.AddRange(arr)
                GetDepend_Files_Folders(arrList)
            End If
            If arrList Is Nothing Then Return True
            WaitCursor()
            Try
                For i = 0 To arrList.Count - 1
                    If blnClickOnGrid = False Then
                        fname = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("PATH")).ToString
                        ' Keeps only the text after the last backslash, so a PATH of "A\B\X12"
                        ' gives "X12", which is then used as the item ID.
                        fname = fname.ToString.Substring(fname.LastIndexOf("\") + 1)
                        If Not objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("SEID")) Is Nothing Then
                            seid = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("SEID")).ToString
                            ownerid = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("OWNERID")).ToString
                        Else
                            seid = Nothing
                        End If
                    Else
                        ' A non-empty LINKTO takes precedence over ID, so a linked row acts on the
                        ' item it points to.
                        If objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("LINKTO")).ToString.Length > 0 Then
                            fname = objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("LINKTO")).ToString
                        Else
                            fname = objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("ID")).ToString
                        End If
                        ' Both Nothing and DBNull count as having no SEID, and the rights check
                        ' then receives Nothing.
                        If Not objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("SEID")) Is Nothing AndAlso Not IsDBNull(objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("SEID"))) Then
                            seid = objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("SEID"))
                            ownerid = objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("OWNERID"))
                        Else
                            seid = Nothing
                        End If


                    End If
                    ' Items that no longer exist are skipped silently and do not count as a rights
                    ' failure.
                    If IsFileFolderExist(fname.ToString) Then
                        Dim CheckOutByFlag As Boolean = IsCheckoutByMe(fname.ToString)
                        ' A holder of the check-out may always undo it, while anyone else needs
                        ' the UNDOCHECKOUT right for this SEID and owner. OrElse skips the rights
                        ' lookup for holders.
                        If CheckOutByFlag = True OrElse FileFolderRight(seid, ownerid, RIGHT.UNDOCHECKOUT, fname, Nothing) = True Then
                            If blnClickOnGrid = False Then
                                Dim rData As DataRow
                                ' Tree nodes have no DataRow, so a one-row table is built with the
                                ' same column names the grid rows supply.
                                Dim dtData As New DataTable
                                dtData.Columns.Add("ID")
                                dtData.Columns.Add("PATH")
                                dtData.Columns.Add("NAME")
                                dtData.Columns.Add("SEID")
                                dtData.Columns.Add("OWNERID")
                                rData = dtData.NewRow
                                rData!ID = fname
                                rData!PATH = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("PATH")).ToString
                                ' NAME is the second '>'-separated segment of GetPath(fname, "N").
                                ' With fewer than two segments, indexing throws and the outer
                                ' handler returns False.
                                Dim strdpath() As String = GetPath(fname, "N").Split(">"c)
                                rData!NAME = strdpath(1)
                                rData!SEID = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("SEID"))
                                rData!OWNERID = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("OWNERID"))
                                objCheckCheckout.UNDOCHECKOUT(rData, False)
                                objMain.trvExplorer.FocusedNode.StateImageIndex = GetIconIDX("AUM" & objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("ICONID")).ToString, 1, 0, False)
                                objMain.RefreshTree(objMain.trvExplorer.FocusedNode.ParentNode)
                                If objMain.PnlBottom Is Nothing = False AndAlso objMain.PnlBottom.Visible = True Then
                                    ' Drops the cached GENERAL table before TabInformation is
                                    ' called again for the selected tab.
                                    If objMain.dsInfo.Tables.Contains("GENERAL") Then objMain.dsInfo.Tables.Remove("GENERAL")
                                    If blnClickOnGrid Then
                                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                    Else
                                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, fname)
                                    End If
                                End If
                            Else
                                ' In grid mode the item must also still be checked out before the
                                ' undo is attempted.
                                If CheckOutByFlag = True OrElse IsCheckOut(fname.ToString) Then
                                    ' Cells are only updated when UNDOCHECKOUT reports success.
                                    If objCheckCheckout.UNDOCHECKOUT(objMain.gvActiveView.GetDataRow(arrList(i)), False) Then
                                        ' Rows whose ID starts with "FD" take their icon from
                                        ' IconArrayMain with "Me" and "Others" removed from the
                                        ' name, so "XMe" becomes "X". A matching tree node, if
                                        ' present, gets the same state icon and is refreshed.
                                        If objMain.gvActiveView.GetDataRow(arrList(i))("ID").ToString.Substring(0, 2) = "FD" Then
                                            objMain.gvActiveView.SetRowCellValue(arrList(i), "ICON", GetIconIDX(IconArrayMain(objMain.gvActiveView.GetDataRow(arrList(i))("ICON")).ToString.Replace("Me", "").Replace("Others", "")))
                                            If Not objMain.trvExplorer.FindNodeByFieldValue("PATH", objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("PATH"))) Is Nothing Then
                                                Dim nodeRefresh As DevExpress.XtraTreeList.Nodes.TreeListNode
                                                nodeRefresh = objMain.trvExplorer.FindNodeByFieldValue("PATH", objMain.gvActiveView.GetRowCellValue(arrList(i), objMain.gvActiveView.Columns("PATH")))
                                                nodeRefresh.StateImageIndex = GetIconIDX(IconArrayMain(objMain.gvActiveView.GetDataRow(arrList(i))("ICON")).ToString.Replace("Me", "").Replace("Others", ""))
                                                objMain.RefreshTree(nodeRefresh)
                                            End If
                                            ' Clearing these two cells removes the check-out
                                            ' display without reloading the grid.
                                            objMain.gvActiveView.SetRowCellValue(arrList(i), "CHECK OUT", DBNull.Value)
                                            objMain.gvActiveView.SetRowCellValue(arrList(i), "OUT BY", "")
                                        Else
                                            ' Other rows get an icon from their extension. For a
                                            ' shortcut the inner extension is used, so
                                            ' "plan.xlsx.lnk" gives ".xlsx" with the shortcut flag
                                            ' set.
                                            fext = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(arrList(i), "NAME"))
                                            Dim isshortcut As Boolean = False
                                            If fext.ToUpper(Cl_En) = ".LNK" Then
                                                fext = Path.GetExtension(Path.GetFileNameWithoutExtension(objMain.gvActiveView.GetRowCellValue(arrList(i), "NAME")))
                                                isshortcut = True
                                            End If
                                            objMain.gvActiveView.SetRowCellValue(arrList(i), "ICON", GetIconIDX(fext, 0, CShort(objMain.gvActiveView.GetRowCellValue(arrList(i), "DOCTYPE")), isshortcut))
                                            ' A thumbnail is replaced only if it currently holds a
                                            ' Bitmap, and the replacement is the large icon for
                                            ' the name's own extension (".lnk" for shortcuts).
                                            If TypeOf (objMain.gvActiveView.GetRowCellValue(arrList(i), "THUMBNAIL")) Is Bitmap Then
                                                objMain.gvActiveView.SetRowCellValue(arrList(i), "THUMBNAIL", getLargeIcon(Path.GetExtension(objMain.gvActiveView.GetRowCellValue(arrList(i), "NAME"))))
                                            End If
                                            objMain.gvActiveView.SetRowCellValue(arrList(i), "CHECK OUT", DBNull.Value)
                                            objMain.gvActiveView.SetRowCellValue(arrList(i), "OUT BY", "")
                                        End If
                                        If objMain.PnlBottom Is Nothing = False AndAlso objMain.PnlBottom.Visible = True Then
                                            If objMain.dsInfo.Tables.Contains("GENERAL") Then objMain.dsInfo.Tables.Remove("GENERAL")
                                            If blnClickOnGrid Then
                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                            Else
                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, objMain.gvActiveView.GetDataRow(arrList(i))("ID").ToString)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Refused items are not processed, and the loop moves on to the next
                            ' one.
                            chkRights = False
                        End If

                    End If
                Next
            Catch ex As Exception
                ' Restores the cursor, then rethrows so the outer handler logs the error and
                ' returns False.
                DefaultCursorSB()
                Throw ex
            End Try
            DefaultCursorSB()
            ' One warning covers every refused item, or the case where the shared flag was cleared
            ' during the pass. Both flags are then reset for the next call.
            If Not chkRights = True Or blnGlbCheckRights = False Then
                XtraMessageBox.Show(Message("A174"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                chkRights = True : blnGlbCheckRights = True
            End If
            ' Menus are rebuilt to match the grid selection or the focused tree node.
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If
            Return True

        Catch objException As Exception

            WriteLog(objException.ToString)
            If show_error Then
                MsgBox(objException.ToString)
            End If

            Return False
        End Try

    End Function

End Class
