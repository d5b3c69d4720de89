' Exports selected repository items to the local folder in objMain.folDlg.SelectedPath. Files are
' downloaded over mySocket and folder trees are recreated on disk. ExportTo takes its items from
' the focused tree node or from the selected grid rows. It resolves each item to an id whose
' two-letter prefix picks the file or folder path, and it reports progress through the Display
' delegate, run on objMain's thread. The shared strDupMsg carries the user's overwrite answer from
' item to item, and blnCancelProg lets the loops stop early. Two small helpers sit alongside: a
' drive-letter test, and FindOS, which wraps the Win32 GetSystemInfo call and maps its
' architecture code to a label.
Imports ZenriMex
#Region "Imports"
Imports System.Security.Cryptography
Imports System.IO.Path
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms.Control

Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.Office
#End Region

Namespace Global.ZenleRex
Partial Public Class clsFile

    ''' <summary>
    ''' Progress callback signature used with SetDeligate. In ExportTo, intNo is 1 with the item
    ''' count once before the loop, 2 with zero before each item, and 3 with zero after each item.
    ''' </summary>
    Private Delegate Sub Display(ByVal intNo As Integer, ByVal intLength As Integer)

#Region "Export Functions"
    ''' <summary>
    ''' Exports every selected item in turn. Errors inside a folder's export are logged and end the
    ''' item loop, and any other error is logged by the outer handler. If any item lacked read
    ''' permission, one A49 message is shown after the loop instead of one per item.
    ''' </summary>
    Public Shared Sub ExportTo()
        Try
            Dim arrExportpath As Array
            Dim strSelectedFiles As Array
            Dim a As Short
            Dim sSelectedFoldersColl As ArrayList
            Dim sSelectedFilesColl As ArrayList
            Dim blnFlag As Boolean = True
            Dim i As Byte
            Dim intRow As Short
            Dim strid As String, strExportpath As String = ""
            Dim IsSubFolder As Boolean = True
            Dim Export As Display

            ' When a preset path list and export path are both given, they replace the dialog's
            ' selection and the ids are read straight from that list further down.
            If Not arrExportpath Is Nothing AndAlso strExportpath <> "" Then
                strSelectedFiles = arrExportpath
                objMain.folDlg.SelectedPath = strExportpath.ToString()
            Else
                If objMain.folDlg.SelectedPath Is Nothing Then
                    Exit Sub
                Else
                    ' CheckDrives fills rmDrives, and exporting straight into one of those drive
                    ' paths is refused with message A120.
                    CheckDrives()
                    For i = 0 To rmDrives.Length - 1
                        If objMain.folDlg.SelectedPath = rmDrives(i) Then
                            XtraMessageBox.Show(Message("A120"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Next
                    ' From the tree, only the focused node's Path is exported, as a one-item
                    ' array. From the grid, the selection is a set of row handles, which are
                    ' resolved to ids inside the loop.
                    If blnClickOnGrid = False Then
                        Dim strSelectedTree(0) As String
                        strSelectedTree(0) = objMain.trvExplorer.FocusedNode.Item("Path")
                        strSelectedFiles = strSelectedTree
                    Else
                        strSelectedFiles = objMain.gvActiveView.GetSelectedRows()
                    End If
                End If
            End If

            If strSelectedFiles Is Nothing Then
                Exit Sub
            End If
            Export = New Display(AddressOf SetDeligate)
            ' Invoke runs the progress update on the thread that owns objMain. The maximum is
            ' Length, e.g. 3 for three selected items.
            objMain.Invoke(Export, 1, strSelectedFiles.Length)

            If blnShowProgresbar Then
                objMain.objExport.Owner = objMain
                objMain.objExport.Show()
            End If
            strDupMsg = ""
            blnCancelProg = False
            ' Each pass resolves one selected entry to an id, exports it, and then clears a
            ' one-time overwrite answer.
            For a = 0 To strSelectedFiles.Length - 1
                ' blnCancelProg is reset just above, so cancelling only takes effect once the loop
                ' has started.
                If blnCancelProg Then Exit For
                Export = New Display(AddressOf SetDeligate)
                objMain.Invoke(Export, 2, 0)
                If strExportpath.ToString <> "" Then
                    strid = strSelectedFiles(a).ToString
                Else
                    If Not blnClickOnGrid Then
                        strid = objMain.trvExplorer.FocusedNode.Item(1)
                    Else
                        ' Rows whose LinkTo column is filled are shortcuts, and they get an empty
                        ' id so the blank check below skips them without a message.
                        If objMain.gvActiveView.GetRowCellValue(strSelectedFiles(a), objMain.gvActiveView.Columns("LinkTo")).ToString.Length = 0 Then
                            strid = objMain.gvActiveView.GetRowCellValue(strSelectedFiles(a), objMain.gvActiveView.Columns("ID")).ToString
                        Else
                            strid = "" 'Not allowed to export for shortcut
                        End If
                    End If
                End If
                ' Only the part after the last backslash is kept. For example, "Root\Sub\FL0001"
                ' becomes "FL0001", so the prefix tests below see the id itself.
                If InStr(strid.ToString, "\") Then
                    strid = strid.ToString.Substring(strid.LastIndexOf("\") + 1)
                End If
                If strid.ToString.Trim <> "" Then
                    ' A missing id stops the whole export rather than skipping just this item.
                    If Not IsFileFolderExist(strid.ToString.Trim) Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                    ' An id starting with "DR" is replaced by the grid row's Path and then falls
                    ' through to the FL and FD tests again.
                    If strid.ToString.Substring(0, 2) = "DR" Then
                        strid = objMain.gvActiveView.GetRowCellValue(strSelectedFiles(a), objMain.gvActiveView.Columns("Path")).ToString()
                    End If
                    If strid.ToString.Substring(0, 2) = "FL" Then
                        If IsFileFolderExist(strid) Then
                            If FileFolderRight(strid, RIGHT.FREAD, Nothing) Then
                                Dim arrExport() As String
                                ' GetPath(...,"N") returns two parts joined by ">". Part 0 is the
                                ' source path sent to the server, and part 1 is the display path
                                ' whose last segment becomes the local file name.
                                arrExport = GetPath(strid, "N").Split(">")
                                ' The overwrite dialog appears only when the target file already
                                ' exists and no answer is standing, so a "Yes All" suppresses
                                ' further prompts.
                                If File.Exists(objMain.folDlg.SelectedPath & "\" & arrExport(1).ToString.Substring(arrExport(1).LastIndexOf("\") + 1)) Then
                                    If strDupMsg = "" Then
                                        Dim iSize As Double
                                        ' The stored file size is looked up by the last segment of
                                        ' the source path, with single quotes doubled so a name
                                        ' like O'Brien stays inside the SQL literal. It is then
                                        ' passed to the overwrite dialog.
                                        iSize = objDB.cmdExecuteScalar("select filesize from container where fileid ='" & arrExport(0).Substring(arrExport(0).LastIndexOf("\") + 1).Replace("'", "''") & "'", False)
                                        Dim o As New frmOverwrite(arrExport(0).Substring(arrExport(0).LastIndexOf("\") + 1), 0, 0, iSize)
                                        o.ShowDialog()
                                    End If
                                End If
                                ' An empty strDupMsg means either there was no conflict or no
                                ' answer was given, and both cases proceed with the download.
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    ' If the file name has a dot, the extension is appended to the
                                    ' source in the DOW5 request. For example, part 1
                                    ' "Docs\report.pdf" sends "DOW5" & part0 & ".pdf" & ">" and
                                    ' saves to SelectedPath & "\report.pdf".
                                    If InStr(arrExport(1).ToString.Substring(arrExport(1).LastIndexOf("\") + 1), ".") <> 0 Then
                                        mySocket.SendMessage(mySocket.clientsocket, "DOW5" & arrExport(0).ToString & arrExport(1).ToString.Substring(arrExport(1).LastIndexOf(".")) & ">")
                                        mySocket.strSourcePhysicalPath = arrExport(0).ToString & arrExport(1).ToString.Substring(arrExport(1).LastIndexOf("."))
                                    Else

                                        mySocket.SendMessage(mySocket.clientsocket, "DOW5" & arrExport(0).ToString & ">")
                                        mySocket.strSourcePhysicalPath = arrExport(0).ToString
                                    End If
                                    mySocket.strFileNamePath = objMain.folDlg.SelectedPath & "\" & arrExport(1).ToString.Substring(arrExport(1).LastIndexOf("\") + 1)

                                    ' IsSubFolder is never cleared in this method, so every
                                    ' successful download is followed by RecevieMessage.
                                    If mySocket.DownloadFile(True, True) Then
                                        If IsSubFolder Then
                                            mySocket.RecevieMessage()
                                        End If
                                    End If
                                ElseIf strDupMsg = "No" Then
                                    strDupMsg = ""
                                ElseIf strDupMsg = "Cancel" Then
                                    Exit For
                                End If
                            Else

                                ' Missing read permission only marks blnFlag, so the loop
                                ' continues with the next item.
                                blnFlag = False
                            End If
                        End If
                    ElseIf strid.ToString.Substring(0, 2) = "FD" Then
                        Try
                            Dim arrExport() As String
                            arrExport = New String(2) {}
                            arrExport = GetPath(strid, "N").Split(">")
                            If FileFolderRight(strid, RIGHT.FREAD, Nothing) Then
                                If System.IO.Directory.Exists(objMain.folDlg.SelectedPath & "\" & arrExport(1).Substring(arrExport(1).LastIndexOf("\") + 1)) Then
                                    If strDupMsg = "" Then
                                        ' Folder conflicts reuse the overwrite dialog with a
                                        ' second argument of 1 instead of the 0 used for files,
                                        ' and with no size.
                                        Dim o As New frmOverwrite(arrExport(0).Substring(arrExport(0).LastIndexOf("\") + 1), 1, 0, 0)
                                        o.ShowDialog()
                                    End If
                                End If
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    sSelectedFoldersColl = New ArrayList
                                    sSelectedFilesColl = New ArrayList
                                    ' Parameter names go into sSelectedFilesColl and their values
                                    ' into sSelectedFoldersColl, in matching order: FID=strid,
                                    ' STATE="N", FOLDERFLAG="N". The result fills the table
                                    ' "Export".
                                    sSelectedFilesColl.Add("FID")
                                    sSelectedFoldersColl.Add(strid)
                                    sSelectedFilesColl.Add("STATE")
                                    sSelectedFoldersColl.Add("N")
                                    sSelectedFilesColl.Add("FOLDERFLAG")
                                    sSelectedFoldersColl.Add("N")
                                    Dim ds As DataSet
                                    ds = objDB.storeProcedureDataset("GET_FOLDERS_FILES", sSelectedFilesColl, sSelectedFoldersColl, "Export")
                                    sSelectedFilesColl.Clear()
                                    sSelectedFoldersColl.Clear()
                                    For j As Integer = 0 To ds.Tables("Export").Rows.Count - 1
                                        ' Cancelling here leaves the method entirely, so neither
                                        ' the per-item progress step nor the final A49 message
                                        ' runs.
                                        If blnCancelProg = True Then Exit Sub
                                        Dim strFileorFolder() As String
                                        strFileorFolder = New String(2) {}
                                        ' Column 0 holds the source path, whose last segment
                                        ' carries the FD or FL prefix. Column 1 holds the display
                                        ' path that is turned into a path relative to the
                                        ' destination.
                                        strFileorFolder(0) = ds.Tables("Export").Rows(j).Item(0).ToString
                                        strFileorFolder(1) = ds.Tables("Export").Rows(j).Item(1).ToString

                                        ' Permission is checked per row on the id taken from the
                                        ' source's file name, and rows without read permission are
                                        ' skipped without touching blnFlag.
                                        If FileFolderRight(Path.GetFileNameWithoutExtension(strFileorFolder(0)), RIGHT.FREAD, Nothing) Then
                                            If blnClickOnGrid = False Then
                                                If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                    Try
                                                        ' This branch cuts off everything up to the selected
                                                        ' folder's parent so the folder itself is recreated.
                                                        ' For example, with part 1 "Projects\Alpha" and row
                                                        ' "Projects\Alpha\Specs\a.txt", the 9-character
                                                        ' prefix "Projects\" is removed, leaving
                                                        ' "Alpha\Specs\a.txt".
                                                        If InStr(arrExport(1).ToString, "\") <> 0 Then
                                                            strFileorFolder(1) = strFileorFolder(1).Substring((arrExport(1).ToString.Substring(0, arrExport(1).LastIndexOf("\") + 1)).Length) 'left of lastindexof
                                                        Else

                                                            strFileorFolder(1) = strFileorFolder(1)
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                Else
                                                    Dim strName() As String
                                                    Dim strExportName As String
                                                    ' Under an LC root, the selected item's name is
                                                    ' looked up again through GetPath. The row path is
                                                    ' then cut from the last place that name occurs.
                                                    strExportName = strSelectedFiles(a).substring(strSelectedFiles(a).lastindexof("\") + 1)
                                                    strName = GetPath(strExportName, "N").Split(">")
                                                    strName(1) = strName(1).Substring(strName(1).LastIndexOf("\") + 1)
                                                    strFileorFolder(1) = strFileorFolder(1).ToString.Substring(strFileorFolder(1).LastIndexOf(strName(1)))

                                                End If

                                            Else

                                                If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                    If Not arrExportpath Is Nothing AndAlso strExportpath <> "" Then
                                                        Dim intRowhandles() As Integer = objMain.gvActiveView.GetSelectedRows

                                                        For intRow = 0 To intRowhandles.Length - 1


                                                            ' Only the grid row whose Path matches the current
                                                            ' entry supplies the Name to cut at. The first
                                                            ' selected row is cut only when part 1 contains a
                                                            ' backslash.
                                                            If strSelectedFiles(a) = objMain.gvActiveView.GetRowCellValue(intRowhandles(intRow), "Path") Then
                                                                If intRow = 0 Then
                                                                    If InStr(arrExport(1).ToString, "\") <> 0 Then
                                                                        strFileorFolder(1) = strFileorFolder(1).ToString.Substring(strFileorFolder(1).LastIndexOf(objMain.gvActiveView.GetRowCellValue(intRowhandles(intRow), objMain.gvActiveView.Columns("Name"))))
                                                                        Exit For
                                                                    Else
                                                                        strFileorFolder(1) = strFileorFolder(1)
                                                                        Exit For
                                                                    End If
                                                                Else
                                                                    strFileorFolder(1) = strFileorFolder(1).ToString.Substring(strFileorFolder(1).LastIndexOf(objMain.gvActiveView.GetRowCellValue(intRowhandles(intRow), objMain.gvActiveView.Columns("Name"))))
                                                                    Exit For
                                                                End If
                                                            End If

                                                        Next
                                                    Else
                                                        strFileorFolder(1) = strFileorFolder(1)
                                                        If InStr(arrExport(1).ToString, "\") <> 0 Then
                                                            strFileorFolder(1) = strFileorFolder(1).Substring((arrExport(1).ToString.Substring(0, arrExport(1).LastIndexOf("\") + 1)).Length)
                                                        Else
                                                            strFileorFolder(1) = strFileorFolder(1)
                                                        End If
                                                    End If
                                                Else
                                                    ' For grid exports under an LC root, the relative
                                                    ' path is empty, so files land directly in the
                                                    ' selected folder.
                                                    strFileorFolder(1) = ""
                                                End If
                                            End If
                                            If InStr(strFileorFolder(0).ToString, "\") <> 0 Then
                                                ' The two characters after the last backslash of the
                                                ' source pick the action: FD creates a local
                                                ' directory and FL downloads a file.
                                                If strFileorFolder(0).Substring(strFileorFolder(0).LastIndexOf("\") + 1, 2) = "FD" Then
                                                    If Not System.IO.Directory.Exists(objMain.folDlg.SelectedPath & "\" & strFileorFolder(1).ToString) Then
                                                        ' Folder paths longer than 250 characters show
                                                        ' message A99 and abort the whole export, including
                                                        ' the remaining selected items.
                                                        If Len(objMain.folDlg.SelectedPath & "\" & strFileorFolder(1).ToString) > 250 Then
                                                            XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                                                            Exit Sub
                                                        Else
                                                            System.IO.Directory.CreateDirectory(objMain.folDlg.SelectedPath & "\" & strFileorFolder(1).ToString)
                                                        End If

                                                    End If
                                                ElseIf strFileorFolder(0).Substring(strFileorFolder(0).LastIndexOf("\") + 1, 2) = "FL" Then
                                                    ' Rows ending in .lnk are skipped, so shortcuts
                                                    ' inside a folder are not exported.
                                                    If (System.IO.Path.GetExtension(strFileorFolder(1))) <> ".lnk" Then

                                                        If InStr(strFileorFolder(1).Substring(strFileorFolder(1).ToString.LastIndexOf("\") + 1), ".") <> 0 Then
                                                            mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strFileorFolder(0).ToString & strFileorFolder(1).ToString.Substring(strFileorFolder(1).ToString.LastIndexOf(".")) & ">")
                                                            mySocket.strSourcePhysicalPath = strFileorFolder(0).ToString & strFileorFolder(1).ToString.Substring(strFileorFolder(1).ToString.LastIndexOf("."))
                                                            mySocket.strFileNamePath = objMain.folDlg.SelectedPath & "\" & strFileorFolder(1).ToString
                                                            If mySocket.DownloadFile(True, True) Then
                                                                If IsSubFolder Then
                                                                    mySocket.RecevieMessage()
                                                                End If
                                                            End If
                                                        Else
                                                            mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strFileorFolder(0).ToString & ">")
                                                            mySocket.strSourcePhysicalPath = strFileorFolder(0).ToString
                                                            mySocket.strFileNamePath = objMain.folDlg.SelectedPath & "\" & strFileorFolder(1).ToString
                                                            If mySocket.DownloadFile(True, True) Then
                                                                If IsSubFolder Then
                                                                    mySocket.RecevieMessage()
                                                                End If
                                                            End If
                                                        End If
                                                        ' DoEvents lets pending window messages run during
                                                        ' the long loop, which gives any handler that sets
                                                        ' blnCancelProg a chance to be seen by the checks
                                                        ' above.
                                                        Application.DoEvents()
                                                    End If
                                                End If
                                            Else
                                                ' When the source has no backslash, its own first
                                                ' two characters are tested, and only folders are
                                                ' created.
                                                If strFileorFolder(0).ToString.Substring(0, 2) = "FD" Then
                                                    If Not System.IO.Directory.Exists(objMain.folDlg.SelectedPath & "\" & strFileorFolder(1).ToString) Then
                                                        System.IO.Directory.CreateDirectory(objMain.folDlg.SelectedPath & "\" & strFileorFolder(1).ToString)

                                                    End If
                                                End If
                                            End If
                                            Application.DoEvents()
                                        End If
                                    Next
                                End If
                            Else
                                blnFlag = False
                            End If
                        Catch ex As Exception
                            WriteLog(ex.ToString)
                            If Show_Error Then
                                MsgBox(ex.ToString)
                            End If
                            ' Any failure while exporting a folder ends the item loop, and the A49
                            ' check after the loop still runs.
                            Exit For
                        End Try

                    End If
                End If

                ' Single "Yes" or "No" answers apply to one item only. "Yes All" is kept so later
                ' conflicts are overwritten without asking.
                If strDupMsg = "Yes" Or strDupMsg = "No" Then
                    strDupMsg = ""
                End If
                Export = New Display(AddressOf SetDeligate)
                objMain.Invoke(Export, 3, 0)
            Next
            If blnFlag = False Then
                XtraMessageBox.Show(Message("A49"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Returns True when the first character is an uppercase letter A to Z, compared with StrComp's
    ''' default binary comparison. For example, "C:\" gives True and "c:\" gives False.
    ''' </summary>
    Public Shared Function IsDrive1(ByVal strDrive As String) As Boolean
        Dim blnFlag As Boolean = False
        Dim a As Short
        Try

            ' Codes 65 to 90 are the ASCII letters A to Z.
            For a = 65 To 90
                ' An empty or Nothing argument throws here, and the exception is logged and the
                ' function returns its default False.
                If StrComp(Chr(a).ToString, strDrive.Substring(0, 1)) = 0 Then
                    blnFlag = True
                    Exit For
                Else
                    blnFlag = False
                End If
            Next
            If blnFlag Then
                Return True
            ElseIf blnFlag = False Then
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function


End Class
Public Class FindOS
    ''' <summary>
    ''' Returns "32-bit" for Intel x86, "64-bit" for IA64 or AMD64, and "NA" for unknown or any
    ''' other architecture code.
    ''' </summary>
    Public Shared Function GetOS() As String
        ' Assigning the function name sets the return value, so the result is "" if the call below
        ' throws before the Select.
        GetOS = ""
        Dim sysInfo As SYSTEM_INFO
        GetSystemInfo(sysInfo)


        Select Case sysInfo.ProcessorInformation.wProcessorArchitecture
            Case _
              Architecture.PROCESSOR_ARCHITECTURE_INTEL
                GetOS = "32-bit"
            Case _
              Architecture.PROCESSOR_ARCHITECTURE_IA64
                GetOS = "64-bit"
            Case Architecture.PROCESSOR_ARCHITECTURE_AMD64
                GetOS = "64-bit"
            Case _
              Architecture.PROCESSOR_ARCHITECTURE_UNKNOWN
                GetOS = "NA"
            Case Else
                GetOS = "NA"
        End Select
    End Function


    ''' <summary>
    ''' The empty body never runs, because the runtime binds this declaration to the GetSystemInfo
    ''' export of kernel32 and fills the structure through the ByRef Out parameter.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetSystemInfo", CharSet:=CharSet.Auto)> _
    Friend Shared Sub GetSystemInfo(<Out()> ByRef systemInfo As SYSTEM_INFO)

    End Sub


End Class
End Namespace
