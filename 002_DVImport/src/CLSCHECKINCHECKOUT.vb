' Moves repository documents between the database and a local checkout folder. Checking out
' downloads a copy and flags its CONTAINER rows. Checking in sends the local copy, and optionally
' a PDF conversion, to the CHECKIN_FILEFOLDER stored procedure. Undoing a checkout clears the
' flags and sends the local copy to the Recycle Bin. IDs starting with "FD" go to GETFOLDERFILE,
' which walks the folder's files, and its subfolders when BLNSUBFOLDER is set, calling back into
' CHECKOUT, UNDOCHECKOUT or CHECKIN for each file. Options must be set through
' SETCHECKOUTPARAMETER or SETCHECKINPARAMETER before those calls, and they stay in instance fields
' across a whole folder walk.
Imports System.IO
Imports DVCommon.ModMain

Public Class CLSCHECKINCHECKOUT

    ''' <summary>
    ''' Written by CHECKIN as the path's first element plus the name's extension, and by
    ''' UNDOCHECKOUT as that first element alone. CHECKOUT declares a local of the same name, so it
    ''' leaves this field untouched.
    ''' </summary>
    Dim STRIDPATH As String                     'file id path 
    ''' <summary>
    ''' Result of GetPath(id, "N") split on "&gt;". Element 0 ends in a "\"-segment whose first 10
    ''' characters are taken as the file ID for XML, audit and SQL calls. Element 1 is the relative
    ''' path that is appended to the checkout folder to form the local file path.
    ''' </summary>
    Dim STRFILEPATH() As String                 'file path split by the '>'
    ''' <summary>
    ''' When True, CHECKOUT opens the downloaded copy. When False, it only records the copy in the
    ''' checkout XML. Also changed through FILEOPEN_DEPENDFL.
    ''' </summary>
    Dim BLNOPENFILE As Boolean                  'open the check out file 
    ''' <summary>
    ''' When True, CHECKOUT skips the PDF-window branch and passes True as the second argument of
    ''' clsFile.FileOpen.
    ''' </summary>
    Dim BLNOPENWITH As Boolean                  'OPEN THE FILE with option
    ''' <summary>
    ''' Both SET methods write this flag. GETFOLDERFILE recurses into child folders only while it is
    ''' True.
    ''' </summary>
    Dim BLNSUBFOLDER As Boolean                 'include subfolder checkout/undocheckout
    Dim BLNNEWVERSION As Boolean                'create version while checkin
    ''' <summary>
    ''' When True and the file is not kept checked out, CHECKIN deletes the local copy. UNDOCHECKOUT
    ''' overwrites it with Not BLNEDITIN, and that value persists into later CHECKIN calls on the
    ''' same instance.
    ''' </summary>
    Dim BLNDELELEFILE As Boolean                'Delete/keep the check out file while checkin
    Dim BLNTASKCHECKIN As Boolean
    ''' <summary>
    ''' Sent to the stored procedure as CHECKOUTFLG. While True, CHECKIN keeps both the checkout XML
    ''' entry and the local file.
    ''' </summary>
    Dim BLNKEEPCHECKOUTFILE As Boolean
    ''' <summary>
    ''' CHECKIN sets this to True and UNDOCHECKOUT sets it to False before each walks a folder. In
    ''' mode 2, GETFOLDERFILE reads it to choose the rights test applied to each subfolder.
    ''' </summary>
    Dim BLNCHECKINPROCESS As Boolean
    ''' <summary>
    ''' Sent as PAGECOUNT. CHECKIN resets it to 0 before building a thumbnail. With BLNSCANCHECKIN =
    ''' True no thumbnail is built, so the value a caller stored here beforehand is what gets sent.
    ''' </summary>
    Public INTPAGECOUNT As Integer
    ''' <summary>
    ''' Filled only by the constructor. The check methods read SEID and OWNERID into locals of the
    ''' same names, so these fields keep their constructor values.
    ''' </summary>
    Dim STRSECURITYID As String
    Dim STROWNERID As String

    ''' <summary>
    ''' Reading returns BLNOPENFILE. Writing False always applies and arms
    ''' BLNSETFLAGBYFILEOPENPROPERTY. Writing True applies only if a False written through this
    ''' property armed it first, and then disarms it. Example: after SETCHECKOUTPARAMETER(False, …),
    ''' setting True leaves opening off; setting False then True turns it on.
    ''' </summary>
    Public Property FILEOPEN_DEPENDFL() As Boolean
        Get
            Return BLNOPENFILE
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                BLNSETFLAGBYFILEOPENPROPERTY = True
                BLNOPENFILE = value
            End If
            If value = True AndAlso BLNSETFLAGBYFILEOPENPROPERTY = True Then
                BLNSETFLAGBYFILEOPENPROPERTY = False
                BLNOPENFILE = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Arming flag for FILEOPEN_DEPENDFL. Only that property's setter writes it;
    ''' SETCHECKOUTPARAMETER does not reset it.
    ''' </summary>
    Dim BLNSETFLAGBYFILEOPENPROPERTY As Boolean
    ''' <summary>
    ''' Stores the checkout options read by CHECKOUT and, for subfolder recursion, by GETFOLDERFILE.
    ''' Call it before CHECKOUT, because the values stay in effect for every file of a folder walk.
    ''' </summary>
    Public Sub SETCHECKOUTPARAMETER(ByVal BLNOPEN As Boolean, ByVal BLNSUBFOLDERFILE As Boolean, Optional ByVal BLNOPENWITHOPTION As Boolean = False)
        Try
            BLNOPENFILE = BLNOPEN
            BLNSUBFOLDER = BLNSUBFOLDERFILE
            BLNOPENWITH = BLNOPENWITHOPTION
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Stores the check-in options read by CHECKIN. BLNSUBFOLDER is shared with checkout, so this
    ''' call also changes recursion for a later checkout on the same instance.
    ''' </summary>
    Public Sub SETCHECKINPARAMETER(ByVal BLNNEWVER As Boolean, ByVal BLNDELFILE As Boolean, ByVal BLNKEEPCHECKOUT As Boolean, ByVal BLNSUBFOLDERFILE As Boolean)
        Try
            BLNNEWVERSION = BLNNEWVER
            BLNDELELEFILE = BLNDELFILE
            BLNKEEPCHECKOUTFILE = BLNKEEPCHECKOUT
            BLNSUBFOLDER = BLNSUBFOLDERFILE
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
    'check for OCR PDF file
    Public Function OCR_PDFCHECKOUT(ByVal DTROW As DataRow, Optional ByVal BLNSHORTCUT As Boolean = False) As Boolean
        ' Decides whether a checkout may proceed. The user is asked only when OCR is enabled in
        ' SETTING and the file's CONTAINER.OCR_FLAG equals 1. A "No" answer returns False; every
        ' other path returns True.
        Dim obj As Integer
        Try
            ' A null or non-numeric scalar makes CInt throw, and the Catch below then lets the
            ' checkout continue.
            If CInt(objDB.cmdExecuteScalar("SELECT OCRENABLE FROM SETTING")) = 1 Then
                If BLNSHORTCUT = False Then
                    obj = objDB.cmdExecuteScalar("SELECT OCR_FLAG FROM CONTAINER WHERE FILEID='" & DTROW("ID").ToString & "'")
                Else
                    ' For a shortcut, the flag is read from the target file named in LINKTO rather
                    ' than from the shortcut row.
                    obj = objDB.cmdExecuteScalar("SELECT OCR_FLAG FROM CONTAINER WHERE FILEID='" & DTROW("LINKTO").ToString & "'")
                End If
                ' obj is an Integer, so the scalar is converted on assignment; a DBNull value
                ' throws and ends in the Catch.
                If obj = 1 Then
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A199"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            ' Errors never block a checkout; they are logged and the method answers True.
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Returns False when no checkout folder is set, the document type is "1" or "2", the OCR
    ''' prompt is declined, the local path is too long, the download fails, or an exception occurs.
    ''' Returns True when the file is checked out, and also when nothing is done: an ID that is
    ''' neither FD nor FL, a file already checked out, or missing rights. In that last case only
    ''' blnGlbCheckRights shows the failure.
    ''' </summary>
    Public Function CHECKOUT(ByVal DTROW As DataRow) As Boolean
        ' Reset at the start of every call, including each per-file call made during a folder
        ' walk. Branches below clear it when a rights test fails.
        blnGlbCheckRights = True
        Try
            Dim STRIDPATH As String
            Dim STRNAME As String
            ' An empty folder from SetChekoutPath aborts before anything is written.
            Dim STRCHECKOUTFOLDER As String = SetChekoutPath(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH))
            If STRCHECKOUTFOLDER = "" Then
                Return False
            End If
            ' Documents of type "1" or "2" are refused for both files and folders, before the ID
            ' prefix is examined.
            Dim strdocumenttype As String = objDB.cmdExecuteScalar("SELECT DOCUMENTTYPE FROM CONTAINER WHERE FILEID='" & DTROW("ID").ToString & "'")
            ''COMMON FOR FOLDER OR FILE
            If strdocumenttype = "1" Or strdocumenttype = "2" Then
                Return False
            End If
            ' Folder IDs go to GETFOLDERFILE in mode 0, which checks out the folder's files that
            ' are not yet flagged and then flags the folder itself.
            If DTROW("ID").ToString.Substring(0, 2) = "FD" Then
                GETFOLDERFILE(DTROW("ID").ToString, DTROW("NAME").ToString, 0)
                EditHashTable(DTROW("ID").ToString, True)
                Return True
            End If
            If DTROW("ID").ToString.Substring(0, 2) <> "FL" Then Return True
            ' A file that is already checked out is neither downloaded again nor re-flagged, and
            ' still counts as success.
            If IsCheckOut(DTROW("ID").ToString) = True Then Return True
            ' InStr returns the 1-based position of the dot, so any value other than 0 counts as
            ' True.
            If InStr(DTROW("NAME").ToString, ".") Then  'Checking weather there is any extension of a particular file or not
                ' Case-sensitive test for an exact ".LNK" suffix. For a shortcut, the path and the
                ' rights check use the target ID in LINKTO, so the target's content is downloaded.
                If DTROW("NAME").ToString.Substring(DTROW("NAME").ToString.LastIndexOf(".")) = ".LNK" Then 'checking for .lnk file
                    STRFILEPATH = GetPath(DTROW("LINKTO").ToString, "N").ToString.Split(">")
                    STRNAME = DTROW("LINKTO").ToString
                    Dim STRPATH As String = DTROW("PATH")

                    ' The empty Then branch means an approved OCR prompt simply falls through to
                    ' the download.
                    If OCR_PDFCHECKOUT(DTROW, True) Then

                    Else
                        Return False
                    End If

                Else
                    ' Any name ending in "PDF", in any letter case, passes through the OCR prompt
                    ' first.
                    If DTROW("NAME").ToString.EndsWith("PDF", StringComparison.OrdinalIgnoreCase) Then
                        If OCR_PDFCHECKOUT(DTROW) Then

                        Else
                            Return False
                        End If
                    End If
                    STRFILEPATH = GetPath(DTROW("ID").ToString, "N").ToString.Split(">")
                    STRNAME = DTROW("ID").ToString
                End If
            Else
                STRFILEPATH = GetPath(DTROW("ID").ToString, "N").ToString.Split(">")
                STRNAME = DTROW("ID").ToString
            End If
            ' checking right for checkout file if has checkout file rights--start
            Dim STRSECURITYID As String
            Dim STROWNERID As String
            ' Reading a column that the row does not have throws, and the empty Catch ignores it.
            ' The values land in locals that shadow the fields.
            Try
                If Not DTROW("SEID") Is Nothing Then
                    STRSECURITYID = DTROW("SEID")
                    STROWNERID = DTROW("OWNERID")
                End If
            Catch ex As Exception
            End Try
            ' Checkout needs either the UNDOCHECKOUT right or the CREATEVERSION right on STRNAME,
            ' which is the target ID for a shortcut.
            If FileFolderRight(STRNAME, RIGHT.UNDOCHECKOUT) = True OrElse FileFolderRight(STRNAME, RIGHT.CREATEVERSION) = True Then
                If InStr(DTROW("NAME").ToString, ".") Then
                    If DTROW("NAME").ToString.Substring(DTROW("NAME").ToString.LastIndexOf(".")) = ".LNK" Then
                        ' For a shortcut named "plan.pdf.LNK", ".LNK" is stripped to give
                        ' "plan.pdf", and the last extension ".pdf" is kept. With no inner dot,
                        ' the extension is empty.
                        Dim STREXTENSION As String = DTROW("NAME").ToString.Substring(0, DTROW("NAME").ToString.LastIndexOf("."))
                        If InStr(STREXTENSION.Trim, ".") Then
                            STREXTENSION = STREXTENSION.Substring(STREXTENSION.LastIndexOf("."))
                        Else
                            STREXTENSION = ""
                        End If
                        ' Only the file name of STRIDPATH without its extension reaches
                        ' DownloadFile, so the extension added here does not change the name that
                        ' is passed.
                        STRIDPATH = STRFILEPATH(0).ToString & STREXTENSION
                    Else
                        STRIDPATH = STRFILEPATH(0).ToString & DTROW("NAME").ToString.Substring(DTROW("NAME").ToString.LastIndexOf("."))
                    End If
                Else
                    STRIDPATH = STRFILEPATH(0).ToString
                End If
                ' Applied before any local path is built, matching the same step in CHECKIN and
                ' UNDOCHECKOUT so that all three compute the same local file.
                STRFILEPATH(1) = RemovePeriodFromFolderName(STRFILEPATH(1))
                ' A stale local copy is removed first, after clearing attributes such as
                ' read-only. If deletion fails, CHECKOPEN is used to probe the file, which may
                ' launch it and send Alt+F4.
                If File.Exists(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString) Then
                    Try
                        File.SetAttributes(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString, FileAttributes.Normal)
                        File.Delete(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString)
                    Catch ex As Exception
                        CHECKOPEN(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString)
                    End Try
                End If

                ' Paths longer than 255 characters, counting the added "\" separator, are refused
                ' with a message before any download.
                If (STRCHECKOUTFOLDER & "\" & STRFILEPATH(1)).Length > 255 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                If DownloadFile(STRFILEPATH(1), System.IO.Path.GetFileNameWithoutExtension(STRIDPATH), True, False) = False Then
                    Return False
                Else
                    If BLNOPENFILE Then
                        If BLNOPENWITH = False Then
                            ' With the NEWPDFWINDOW setting on and a .PDF file, an existing editor
                            ' window stored under the file name of element 0 is activated. This
                            ' branch neither adds a checkout XML entry nor calls FileOpen.
                            If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.NEWPDFWINDOW) And STRFILEPATH(1).ToString.ToUpper(Cl_En).EndsWith(".PDF", StringComparison.OrdinalIgnoreCase) Then
                                If hstfrmPdfEditor.Contains(Path.GetFileName(STRFILEPATH(0))) Then
                                    hstfrmPdfEditor(Path.GetFileName(STRFILEPATH(0))).ACTIVATE()
                                End If
                            Else
                                ' Records the 10-character ID together with the full local path.
                                ' CHECKIN and UNDOCHECKOUT later remove the entry using the same
                                ' 10-character ID.
                                AddCheckOutXML(STRFILEPATH(0).ToString.Substring((STRFILEPATH(0).ToString.LastIndexOf("\") + 1), 10), STRCHECKOUTFOLDER & RemovePeriodFromFolderName(STRFILEPATH(1).ToString))
                                clsFile.FileOpen(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString, False, False, "", False)
                            End If
                        Else
                            AddCheckOutXML(STRFILEPATH(0).ToString.Substring((STRFILEPATH(0).ToString.LastIndexOf("\") + 1), 10), STRCHECKOUTFOLDER & RemovePeriodFromFolderName(STRFILEPATH(1).ToString))
                            clsFile.FileOpen(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString, True, False, "", False)
                        End If
                        ' The accessed date changes only when the file is opened, and it uses
                        ' server time formatted as MM-dd-yyyy H:mm:ss.
                        objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEACCESSEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' WHERE FILEID ='" & DTROW("ID") & "'")
                    Else
                        AddCheckOutXML(STRFILEPATH(0).ToString.Substring((STRFILEPATH(0).ToString.LastIndexOf("\") + 1), 10), STRCHECKOUTFOLDER & RemovePeriodFromFolderName(STRFILEPATH(1).ToString))
                    End If
                    If InStr(DTROW("NAME").ToString, ".") Then
                        If DTROW("NAME").ToString.Substring(DTROW("NAME").ToString.LastIndexOf(".")) = ".LNK" Then
                            ' For a shortcut, this flags the shortcut, every row sharing its
                            ' LINKTO (other shortcuts to the same target), and the target row
                            ' itself.
                            objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG=1,  CHECKOUTBY ='" & strUserId.Trim() & "' WHERE FILEID ='" & DTROW("ID") & "' OR  LINKTO = (SELECT LINKTO FROM CONTAINER WHERE FILEID='" & DTROW("ID") & "') OR  FILEID= (SELECT LINKTO FROM CONTAINER WHERE FILEID='" & DTROW("ID") & "')")
                        Else
                            ' For a plain file, this flags the file and every shortcut whose
                            ' LINKTO points at it.
                            objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG=1,  CHECKOUTBY ='" & strUserId.Trim() & "' WHERE FILEID ='" & DTROW("ID") & "' OR LINKTO ='" & DTROW("ID") & "'")
                        End If
                    Else
                        objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG=1,  CHECKOUTBY ='" & strUserId.Trim() & "' WHERE FILEID ='" & DTROW("ID") & "' OR LINKTO ='" & DTROW("ID") & "'")
                    End If
                    ' Audited under the 10-character ID, with the checkout folder inserted into
                    ' the resource remark.
                    AddEvent(STRFILEPATH(0).ToString.Substring((STRFILEPATH(0).ToString.LastIndexOf("\") + 1), 10), AuditEvent.CheckedOut, String.Format(My.Resources.Resources.AuditRemarks_Checkout, STRCHECKOUTFOLDER), AuditAccess.Access, 2)
                End If
            Else
                ' No download and no flag change happen, yet the method still returns True below.
                blnGlbCheckRights = False
            End If
            Return True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            ' Assigning to the function name sets the return value, so the function exits with
            ' False after the exception is logged.
            CHECKOUT = False

        End Try
    End Function
    ''' <summary>
    ''' Tests whether a file can be opened with LockRead sharing and returns True if it can. On
    ''' failure it logs the error and, if the file exists, launches it through the shell and sends
    ''' Alt+F4 to the active window. That path has no Return, so the function gives the default
    ''' False.
    ''' </summary>
    Public Function CHECKOPEN(ByVal PATH As String) As Boolean
        Try
            Dim filenumber As Integer
            ' FreeFile supplies an unused file number for the VB runtime FileOpen/FileClose pair.
            filenumber = FreeFile()
            FileOpen(filenumber, PATH, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
            FileClose(filenumber)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If System.IO.File.Exists(PATH) = True Then
                System.Diagnostics.Process.Start(PATH)
                System.Windows.Forms.SendKeys.SendWait("%{F4}")
                ' Lets the message loop run so that the Alt+F4 keystroke is processed before
                ' control returns.
                Application.DoEvents()
            End If
        End Try
    End Function
    'used for getting folder file
    Private Sub GETFOLDERFILE(ByVal STROBJID As String, ByVal STROBJNAME As String, ByVal INTPARA As Int16)
        ' Applies one operation to every non-deleted file in folder STROBJID. INTPARA 0 checks out
        ' unflagged files, 1 undoes flagged files where the user has the UNDOCHECKOUT right, and 2
        ' checks in flagged files. It then updates the folder's own flag and, when BLNSUBFOLDER is
        ' True, recurses into each child folder that passes a rights test. STROBJNAME grows by "\"
        ' plus the child folder name at each level of recursion.
        Dim dtblobj As DataTable = Nothing
        Try
            Dim dtr As DataRow
            Dim ds As DataSet
            Dim DTRCHKRIGHT As Boolean
            ds = SetCheckincheckoutDS()
            dtblobj = New DataTable()
            ' Files with FILEDELETEFLAG 'Y' are excluded, so deleted files are never checked out
            ' or in.
            Dim obj As String = "SELECT FILEID,FOLDERID,FILENAME,FILEDESC,FILESIZE,LINKTO,CHECKOUTFLG FROM CONTAINER WHERE FOLDERID ='" & STROBJID.ToString & "' AND FILEDELETEFLAG <> 'Y'"
            dtblobj = objDB.cmdDataTable(obj)
            For kk As Integer = 0 To dtblobj.Rows.Count - 1
                If INTPARA = 0 Then
                    If dtblobj.Rows(kk).Item("CHECKOUTFLG") = False Then
                        ' Per-file rows are created from the CONTAINER table schema returned by
                        ' SetCheckincheckoutDS. They are passed on directly and never added to
                        ' that table.
                        dtr = ds.Tables("CONTAINER").NewRow
                        dtr.Item("ID") = dtblobj.Rows(kk).Item("FILEID")
                        dtr.Item("PARENTTAG") = dtblobj.Rows(kk).Item("FOLDERID")
                        dtr.Item("NAME") = dtblobj.Rows(kk).Item("FILENAME")
                        dtr.Item("FILEDESC") = dtblobj.Rows(kk).Item("FILEDESC")
                        dtr.Item("SIZE") = dtblobj.Rows(kk).Item("FILESIZE")
                        dtr.Item("LINKTO") = dtblobj.Rows(kk).Item("LINKTO")
                        ' CHECKOUT still applies its own checks to each file: document type, OCR
                        ' prompt, rights and path length. A refused file is skipped and the loop
                        ' goes on.
                        CHECKOUT(dtr)
                    End If
                ElseIf INTPARA = 1 Then
                    If dtblobj.Rows(kk).Item("CHECKOUTFLG") = True Then
                        ' Rights are tested here before calling UNDOCHECKOUT, which tests
                        ' ownership or the same right again.
                        If FileFolderRight(CStr(dtblobj.Rows(kk).Item("FILEID")), RIGHT.UNDOCHECKOUT) = True Then
                            dtr = ds.Tables("CONTAINER").NewRow
                            dtr.Item("ID") = dtblobj.Rows(kk).Item("FILEID")
                            dtr.Item("PARENTTAG") = dtblobj.Rows(kk).Item("FOLDERID")
                            dtr.Item("NAME") = dtblobj.Rows(kk).Item("FILENAME")
                            dtr.Item("FILEDESC") = dtblobj.Rows(kk).Item("FILEDESC")
                            ' In modes 1 and 2, a null LINKTO becomes "", while mode 0 copies the
                            ' value as it is.
                            If Not IsDBNull(dtblobj.Rows(kk).Item("LINKTO")) Then
                                dtr.Item("LINKTO") = dtblobj.Rows(kk).Item("LINKTO")
                            Else
                                dtr.Item("LINKTO") = ""
                            End If
                            dtr.Item("SIZE") = dtblobj.Rows(kk).Item("FILESIZE")
                            UNDOCHECKOUT(dtr)
                        End If
                    End If
                ElseIf INTPARA = 2 Then
                    If dtblobj.Rows(kk).Item("CHECKOUTFLG") = True Then
                        dtr = ds.Tables("CONTAINER").NewRow
                        dtr.Item("ID") = dtblobj.Rows(kk).Item("FILEID")
                        dtr.Item("PARENTTAG") = dtblobj.Rows(kk).Item("FOLDERID")
                        dtr.Item("NAME") = dtblobj.Rows(kk).Item("FILENAME")
                        dtr.Item("FILEDESC") = dtblobj.Rows(kk).Item("FILEDESC")
                        If Not IsDBNull(dtblobj.Rows(kk).Item("LINKTO")) Then
                            dtr.Item("LINKTO") = dtblobj.Rows(kk).Item("LINKTO")
                        Else
                            dtr.Item("LINKTO") = ""
                        End If
                        dtr.Item("SIZE") = dtblobj.Rows(kk).Item("FILESIZE")
                        ' NOTES, SECTIONID, FLAGID, WFID and the notify columns are not set here,
                        ' so CHECKIN sends whatever the new row holds for them.
                        CHECKIN(dtr)
                    End If
                End If
            Next
            ' Emptied so the same variable can hold the subfolder query results below.
            dtblobj.Clear()
            Dim objcheck As String
            If INTPARA = 0 Then
                ' The folder row is flagged after its files, and only if it is not already checked
                ' out. The audit remark uses the configured checkout path exactly as stored.
                If IsCheckOut(STROBJID.ToString.Trim) = False Then ' if folder is not already checked out then check out that folder 
                    objcheck = "UPDATE FOLDERSTRUCTURE SET CHECKOUTFLG =1,CHECKOUTBY ='" & strUserId.Trim() & "' WHERE FOLDERID ='" & STROBJID.ToString & "'"
                    objDB.cmdExecuteNonQuery(objcheck)
                    AddEvent(STROBJID.ToString, AuditEvent.CheckedOut, String.Format(My.Resources.Resources.AuditRemarks_Checkout, objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)), AuditAccess.Access, 2)
                End If
            ElseIf INTPARA = 1 Or INTPARA = 2 Then
                If INTPARA = 1 Then
                    ' Mode 1 clears the folder flag whenever it is set, without testing who
                    ' checked it out.
                    If IsCheckOut(STROBJID.ToString.Trim) = True Then 'if folder is already checked out then undo checkout that folder 
                        objcheck = "UPDATE FOLDERSTRUCTURE SET CHECKOUTFLG=0,CHECKOUTBY=NULL WHERE FOLDERID='" & STROBJID.ToString.Trim & "'"
                        objDB.cmdExecuteNonQuery(objcheck)
                        AddEvent(STROBJID.ToString, AuditEvent.UndoCheckout, String.Format(My.Resources.Resources.AuditRemarks_Checkout, objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)), AuditAccess.Access, 2)
                    End If
                Else
                    ' Mode 2 clears the folder flag only when the current user holds the checkout.
                    ' Both tests run because And does not short-circuit.
                    If IsCheckOut(STROBJID.ToString.Trim) = True And IsCheckoutByMe(STROBJID.ToString.Trim) = True Then
                        objcheck = "UPDATE FOLDERSTRUCTURE SET CHECKOUTFLG=0,CHECKOUTBY=NULL WHERE FOLDERID='" & STROBJID.ToString.Trim & "'"
                        objDB.cmdExecuteNonQuery(objcheck)
                        AddEvent(STROBJID.ToString, AuditEvent.CheckedIn, "", AuditAccess.Access, 2)
                    End If
                End If
            End If
            If BLNSUBFOLDER = True Then
                dtblobj = objDB.cmdDataTable("SELECT FOLDERID,FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERHEADER ='" & STROBJID.ToString & "'")
                For kk As Integer = 0 To dtblobj.Rows.Count - 1
                    ' Modes 0 and 1, and mode 2 during a check-in walk, require OVERWRITEANDDELETE
                    ' or CREATEVERSION on the child folder. Mode 2 otherwise checks ownership or
                    ' the UNDOCHECKOUT right on the parent STROBJID.
                    Select Case INTPARA
                        Case 0
                            If FileFolderRight(dtblobj.Rows(kk).Item("FOLDERID").ToString, RIGHT.OVERWRITEANDDELETE) = True OrElse FileFolderRight(dtblobj.Rows(kk).Item("FOLDERID").ToString, RIGHT.CREATEVERSION) = True Then
                                DTRCHKRIGHT = True
                            Else
                                DTRCHKRIGHT = False
                                ' A denied subfolder is skipped, its siblings are still processed,
                                ' and blnGlbCheckRights reports the denial to the caller.
                                blnGlbCheckRights = False
                            End If
                        Case 1
                            If FileFolderRight(dtblobj.Rows(kk).Item("FOLDERID").ToString, RIGHT.OVERWRITEANDDELETE) = True OrElse FileFolderRight(dtblobj.Rows(kk).Item("FOLDERID").ToString, RIGHT.CREATEVERSION) = True Then
                                DTRCHKRIGHT = True
                            Else
                                DTRCHKRIGHT = False
                                blnGlbCheckRights = False
                            End If
                        Case 2
                            If BLNCHECKINPROCESS = True Then
                                If FileFolderRight(dtblobj.Rows(kk).Item("FOLDERID").ToString, RIGHT.OVERWRITEANDDELETE) = True OrElse FileFolderRight(dtblobj.Rows(kk).Item("FOLDERID").ToString, RIGHT.CREATEVERSION) = True Then
                                    DTRCHKRIGHT = True
                                Else
                                    DTRCHKRIGHT = False
                                    blnGlbCheckRights = False
                                End If
                            Else
                                If IsCheckoutByMe(STROBJID.ToString) = True OrElse FileFolderRight(STROBJID.ToString, RIGHT.UNDOCHECKOUT) = True Then
                                    DTRCHKRIGHT = True
                                Else
                                    DTRCHKRIGHT = False
                                    blnGlbCheckRights = False
                                End If
                            End If
                    End Select
                    If DTRCHKRIGHT = True Then
                        ' Recursion goes as deep as the folders are nested, and each level repeats
                        ' the file pass, the folder flag update and the subfolder pass.
                        GETFOLDERFILE(dtblobj.Rows(kk).Item("FOLDERID").ToString, STROBJNAME & "\" & dtblobj.Rows(kk).Item("FOLDERNAME").ToString, INTPARA)
                    End If
                Next kk
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        Finally
            ' Runs even after an error, releasing the last table that dtblobj held.
            dtblobj.Dispose()
        End Try
    End Sub
    'Used for Check In

    Public Enum VersionSaveAs
        ''' <summary>
        ''' KeepOriginal sends only the local file. PDF makes CHECKIN also convert the local file to
        ''' PDF and send the result as SAVEASDOCUMENT.
        ''' </summary>
        KeepOriginal
        PDF
    End Enum

    ''' <summary>
    ''' Returns False when the local copy is missing, the file is open, the stored procedure fails,
    ''' or an exception occurs. Returns True after a successful check-in, for an ID that is neither
    ''' FD nor FL, and when rights are missing (silently). It also returns True when the file is not
    ''' checked out by the current user, but then clears blnGlbCheckRights.
    ''' </summary>
    Public Function CHECKIN(ByVal DTROW As DataRow, Optional ByVal BLNSCANCHECKIN As Boolean = False, Optional ByVal INTROWINDEX As Integer = -1,
                            Optional ByVal BLNEDITIN As Boolean = False, Optional ByVal SaveAs As VersionSaveAs = VersionSaveAs.KeepOriginal) As Boolean

        Try
            ' Folder IDs run a mode-2 walk. When the action came from the grid, the folder name is
            ' taken from element 1 of the ID's path rather than from the row.
            If DTROW("ID").ToString.Substring(0, 2) = "FD" Then
                BLNCHECKINPROCESS = True
                If blnClickOnGrid = True Then
                    Dim obj() As String = GetPath(DTROW("ID").ToString, "N").Split(">")
                    GETFOLDERFILE(DTROW("ID").ToString, obj(1), 2)
                Else
                    GETFOLDERFILE(DTROW("ID").ToString, DTROW("NAME").ToString, 2)
                End If
                EditHashTable(DTROW("ID").ToString, True)
                Return True
            End If
            If DTROW("ID").ToString.Substring(0, 2) <> "FL" Then
                Return True
            End If
            Dim STREXTENSION As String
            ' For a shortcut, the extension taken here is ".LNK", so STRIDPATH ends with ".LNK"
            ' below.
            If InStr(DTROW("NAME"), ".") Then
                STREXTENSION = DTROW("NAME").ToString.Substring(DTROW("NAME").ToString.LastIndexOf("."))
            Else
                STREXTENSION = ""
            End If
            Dim STRIDPATHTEMP As String
            If InStr(DTROW("NAME").ToString, ".") Then
                ' The extension is upper-cased before the compare, so ".lnk" is treated as a
                ' shortcut here as well.
                If DTROW("NAME").ToString.Substring(DTROW("NAME").ToString.LastIndexOf(".")).ToUpper(Cl) = ".LNK" Then
                    STRFILEPATH = GetPath(DTROW("LINKTO").ToString, "N").ToString.Split(">")
                    ' STRIDPATHTEMP holds the ID whose rights are checked: the target for a
                    ' shortcut, otherwise the file itself.
                    STRIDPATHTEMP = DTROW("LINKTO").ToString
                Else
                    STRFILEPATH = GetPath(DTROW("ID").ToString, "N").ToString.Split(">")
                    STRIDPATHTEMP = DTROW("ID").ToString
                End If
            Else
                STRFILEPATH = GetPath(DTROW("ID").ToString, "N").ToString.Split(">")
                STRIDPATHTEMP = DTROW("ID").ToString
            End If
            STRIDPATH = STRFILEPATH(0).ToString & STREXTENSION
            STRFILEPATH(1) = RemovePeriodFromFolderName(STRFILEPATH(1))
            Dim STRCHECKOUTFILEPATH As String = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)
            Dim STRCHECKOUTFOLDER As String
            ' When no checkout path is configured, the expanded default under the user profile's
            ' Documents folder is used, and the unexpanded form is saved as the user's setting.
            If String.IsNullOrEmpty(STRCHECKOUTFILEPATH) Then
                STRCHECKOUTFOLDER = ExpandUserFolder("%Userprofile%\Documents\Docsvault Checkout Folder\")
                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH, "%Userprofile%\Documents\Docsvault Checkout Folder\")
            Else
                STRCHECKOUTFOLDER = STRCHECKOUTFILEPATH
            End If
            ' Without a local copy there is nothing to upload, so the check-in stops with a
            ' message.
            If System.IO.File.Exists(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString) = False Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A164"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If
            ' Only the user who holds the checkout may check in. Both calls run because And does
            ' not short-circuit.
            If IsCheckOut(CStr(DTROW("ID"))) = True And IsCheckoutByMe(CStr(DTROW("ID"))) = True Then
                Dim STRSECURITYID As String
                Dim STROWNERID As String
                Try
                    If Not DTROW("SEID") Is Nothing Then
                        STRSECURITYID = DTROW("SEID")
                        STROWNERID = DTROW("OWNERID")
                    End If
                Catch ex As Exception
                End Try
                If FileFolderRight(STRIDPATHTEMP.ToString, RIGHT.OVERWRITEANDDELETE) = True OrElse FileFolderRight(STRIDPATHTEMP.ToString, RIGHT.CREATEVERSION) = True Then
                    ' A file still open locally is refused, because its content may not be fully
                    ' saved.
                    If clsFile.IsFileOpen(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A104"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Return False
                    End If
                    ' Size in bytes, sent as FSIZE. The IIf chooses a Documents-based folder only
                    ' when STRCHECKOUTFOLDER is empty.
                    Dim ln As Long = FileLen(IIf(STRCHECKOUTFOLDER = "", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Docsvault Checkout Folder\", STRCHECKOUTFOLDER) & STRFILEPATH(1).ToString)
                    Dim TempByteValue() As Byte
                    ' Scan check-ins skip thumbnail creation, leaving TempByteValue unset so
                    ' THUMBNAIL is sent as DBNull in the KeepOriginal branch.
                    If BLNSCANCHECKIN = False Then
                        INTPAGECOUNT = 0
                        TempByteValue = CreateThumbnailNew(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString, WT, HT, INTPAGECOUNT, 1)
                    End If

                    ' Each parameter adds exactly one entry to ParamName, param, ParamIsRecordSet,
                    ' ParamType and ParamSize, so index i of every list describes the same
                    ' parameter. ParamOut stays empty.
                    Dim ParamName As New ArrayList
                    Dim param As New ArrayList
                    Dim ParamIsRecordSet As New ArrayList
                    Dim ParamOut As New ArrayList
                    Dim ParamType As New ArrayList
                    Dim ParamSize As New ArrayList
                    Dim ocrflag As Integer
                    ' A value other than -1 in iScan_OCR_apnd takes precedence. Otherwise names
                    ' ending in "PDF" send 8 and all other names send 9. The PDF-conversion branch
                    ' below sends 3 instead.
                    If iScan_OCR_apnd <> -1 Then
                        ocrflag = iScan_OCR_apnd
                    Else
                        If DTROW("NAME").ToString.EndsWith("PDF", StringComparison.OrdinalIgnoreCase) Then
                            ocrflag = 8
                        Else
                            ocrflag = 9
                        End If
                    End If

                    ParamName.Add("FFID") : param.Add(DTROW("ID")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Char) : ParamSize.Add(10)
                    ParamName.Add("FSIZE") : param.Add(ln) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Float) : ParamSize.Add(8)
                    ParamName.Add("UID") : param.Add(strUserId) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Char) : ParamSize.Add(6)
                    ParamName.Add("VERNOTE") : param.Add(strVersionNote.Trim) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.NVarChar) : ParamSize.Add(255)
                    ParamName.Add("CHECKOUTFLG") : param.Add(BLNKEEPCHECKOUTFILE) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Bit) : ParamSize.Add(1)
                    ' Chosen from the global blnCreateVersion: "NEWVERSION" when it is True,
                    ' otherwise "OVERWRITE".
                    ParamName.Add("FILE_STATUS") : param.Add(If(blnCreateVersion = True, "NEWVERSION", "OVERWRITE")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Char) : ParamSize.Add(10)
                    ParamName.Add("MODIFIEDDATE") : param.Add(DBNull.Value) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.DateTime) : ParamSize.Add(8)
                    ParamName.Add("ACCESSEDDATE") : param.Add(DBNull.Value) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.DateTime) : ParamSize.Add(8)
                    Dim fileContent As Byte() = GetBytesFromFile(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString)
                    ' The whole local file is sent as DOCUMENT, with its byte length as the size,
                    ' or 0 when no bytes were read.
                    ParamName.Add("DOCUMENT") : param.Add(fileContent) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.VarBinary) : ParamSize.Add(If(fileContent IsNot Nothing, fileContent.Length, 0L))
                    ParamName.Add("NOTES") : param.Add(DTROW("NOTES")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.NVarChar)
                    ' The NOTES size is added separately to keep the lists aligned: 0 for DBNull,
                    ' otherwise the string length.
                    If IsDBNull(DTROW("NOTES")) Then
                        ParamSize.Add(0)
                    Else
                        ParamSize.Add(DTROW("NOTES").ToString.Length)
                    End If
                    ParamName.Add("SECTIONID") : param.Add(DTROW("SECTIONID")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Char) : ParamSize.Add(10)
                    ParamName.Add("FLAGID") : param.Add(DTROW("FLAGID")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Int) : ParamSize.Add(4)
                    ParamName.Add("WFID") : param.Add(DTROW("WFID")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Char) : ParamSize.Add(10)
                    ParamName.Add("NOTIFYOWNER") : param.Add(DTROW("NOTIFYOWNER")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Bit) : ParamSize.Add(1)
                    ParamName.Add("NOTIFYUSER") : param.Add(DTROW("NOTIFYUSER")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Bit) : ParamSize.Add(1)
                    ParamName.Add("NOTIFYUSERLIST") : param.Add(DTROW("NOTIFYUSERLIST")) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.VarChar) : ParamSize.Add(1000)
                    'INTRODUCED FOR NEW VERSION SAVE OPTIONS
                    If SaveAs = VersionSaveAs.KeepOriginal Then
                        ' Keep-original mode sends the local file name as SAVEASEXTNAME and null
                        ' as SAVEASDOCUMENT.
                        ParamName.Add("SAVEASEXTNAME") : param.Add(System.IO.Path.GetFileName(STRFILEPATH(1).ToString)) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.NVarChar) : ParamSize.Add(255)
                        ParamName.Add("SAVEASDOCUMENT") : param.Add(DBNull.Value) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.VarBinary) : ParamSize.Add(0)
                        ParamName.Add("THUMBNAIL")
                        If TempByteValue IsNot Nothing AndAlso TempByteValue IsNot DBNull.Value Then
                            param.Add(TempByteValue)
                        Else
                            param.Add(DBNull.Value)
                        End If
                        ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.VarBinary) : ParamSize.Add(If(TempByteValue IsNot Nothing AndAlso TempByteValue IsNot DBNull.Value, TempByteValue.Length, 0.0))
                        ParamName.Add("PAGECOUNT") : param.Add(INTPAGECOUNT) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Int) : ParamSize.Add(4)
                        ParamName.Add("OCRFLAG") : param.Add(ocrflag) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.SmallInt) : ParamSize.Add(2)
                    Else
                        'CONVERT IF REQUIRED
                        ParamName.Add("SAVEASEXTNAME")
                        ' KeepOriginal is handled above, so a value that reaches this Select is
                        ' PDF. The name becomes the local file name with a ".pdf" extension.
                        Select Case SaveAs
                            Case VersionSaveAs.PDF
                                param.Add(System.IO.Path.GetFileNameWithoutExtension(STRFILEPATH(1).ToString) & ".pdf")
                        End Select
                        ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.NVarChar) : ParamSize.Add(255)
                        ' The upper-cased extension selects the converter: Word files go through
                        ' RichEditDocumentServer, Excel files through a Spreadsheet Workbook, and
                        ' Pdf files through GdPicture. For any other viewer type ms stays empty,
                        ' and an empty array is sent.
                        Dim SaveAsViewerType = CanOpenbyDevExpress(System.IO.Path.GetExtension(STRFILEPATH(1).ToString).ToUpper(Cl_En))
                        Dim ms As IO.MemoryStream = New IO.MemoryStream
                        If SaveAsViewerType = ViewerType.Word Then
                            Dim richline As DevExpress.XtraRichEdit.RichEditDocumentServer = New DevExpress.XtraRichEdit.RichEditDocumentServer
                            richline.LoadDocument(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString)
                            richline.ExportToPdf(ms)
                            richline.Dispose()
                        ElseIf SaveAsViewerType = ViewerType.Excel Then
                            Dim Book As New DevExpress.Spreadsheet.Workbook
                            Book.LoadDocument(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString)
                            Book.ExportToPdf(ms)
                            Book.Dispose()
                        ElseIf SaveAsViewerType = ViewerType.Pdf Then
                            Dim oImage As New GdPicture10.GdPictureImaging
                            Dim iImg As Integer 'reference for the image to be operated on
                            iImg = oImage.CreateGdPictureImageFromFile(STRCHECKOUTFOLDER & STRFILEPATH(1).ToString)
                            oImage.SaveAsPDF(iImg, ms, False, "", "", "", "", "Docsvault")
                            oImage.ReleaseGdPictureImage(iImg)
                        End If
                        INTPAGECOUNT = 0
                        ' The thumbnail and page count come from the converted PDF stream, not
                        ' from the original file.
                        TempByteValue = CreateThumbnailNew_Stream(ms, WT, HT, INTPAGECOUNT, 1)

                        ParamName.Add("SAVEASDOCUMENT")
                        ms.Seek(0, SeekOrigin.Begin)
                        param.Add(ms.ToArray)
                        ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.VarBinary) : ParamSize.Add(If(ms.ToArray IsNot Nothing, ms.ToArray.Length, 0L))
                        ' Closed only after its bytes have been copied into the parameter list.
                        ms.Close()

                        ParamName.Add("THUMBNAIL")
                        If TempByteValue IsNot Nothing AndAlso TempByteValue IsNot DBNull.Value Then
                            param.Add(TempByteValue)
                        Else
                            param.Add(DBNull.Value)
                        End If
                        ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.VarBinary) : ParamSize.Add(If(TempByteValue IsNot Nothing AndAlso TempByteValue IsNot DBNull.Value, TempByteValue.Length, 0.0))
                        ParamName.Add("PAGECOUNT") : param.Add(INTPAGECOUNT) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.Int) : ParamSize.Add(4)
                        ParamName.Add("OCRFLAG") : param.Add(3) : ParamIsRecordSet.Add(1) : ParamType.Add(SqlDbType.SmallInt) : ParamSize.Add(2)
                    End If

                    Dim blnDependTransaction As Boolean
                    ' A transaction is started only when none is open. It is committed or rolled
                    ' back only when this call started it, so a transaction owned by the caller is
                    ' left for the caller to finish.
                    If objDB.blnTran = False Then objDB.BeginTran() : blnDependTransaction = True Else blnDependTransaction = False
                    Try
                        objDB.storeProcedureNonQuery("CHECKIN_FILEFOLDER", ParamName, param, ParamIsRecordSet, ParamOut, ParamType, ParamSize)
                        If blnDependTransaction = True AndAlso objDB.blnTran = True Then objDB.CommitTran()
                    Catch ex As Exception
                        WriteLog(ex.ToString)
                        If blnDependTransaction = True AndAlso objDB.blnTran = True Then objDB.RollbackTran()
                        ' On failure nothing local changes: the file, the XML entry and the flags
                        ' stay as they were, and no message is shown.
                        Return False
                    End Try
                    ParamName.Clear()
                    param.Clear()
                    ParamIsRecordSet.Clear()
                    ParamOut.Clear()
                    ParamType.Clear()
                    ParamSize.Clear()
                    ' Cleanup runs both before and after the local file is removed.
                    RunDVCleanup(STRCHECKOUTFOLDER)
                    If BLNKEEPCHECKOUTFILE = False Then
                        ' Drops the checkout XML entry, using the same 10-character ID that
                        ' CHECKOUT used to add it.
                        RemoveCheckOutXML(STRFILEPATH(0).ToString.Substring((STRFILEPATH(0).ToString.LastIndexOf("\") + 1), 10))
                    End If
                    If BLNKEEPCHECKOUTFILE = False Then
                        ' A document checked in from the client's own editor keeps its local copy there.
                        If BLNDELELEFILE = True AndAlso Not BLNEDITIN Then
                            Try
                                ' Deletion errors are ignored, so a locked file stays on disk but
                                ' the check-in still returns True.
                                System.IO.File.Delete(STRCHECKOUTFOLDER & STRFILEPATH(1))
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                    CleanReadOnlyFiles()
                    RunDVCleanup(STRCHECKOUTFOLDER)
                End If
            Else
                ' Reached when the file is not checked out by the current user. Nothing is
                ' uploaded, and the caller reads this flag.
                blnGlbCheckRights = False
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            CHECKIN = False

        End Try
    End Function

    ''' <summary>Undoes a check-out; a document being edited in the client's own editor (BLNEDITIN) keeps its local copy.</summary>
    Public Function UNDOCHECKOUT(ByVal DTROW As DataRow, Optional ByVal BLNEDITIN As Boolean = False) As Boolean

        Try
            ' Fixes how later CHECKIN calls on this instance treat the local copy. The undo itself
            ' always tries to recycle the file below.
            BLNDELELEFILE = Not BLNEDITIN
            ' A local array shadows the STRFILEPATH field, so CHECKIN's state is not overwritten
            ' here.
            Dim STRFILEPATH() As String = GetPath(CStr(DTROW("ID")), "N").Split(">")
            STRIDPATH = STRFILEPATH(0).ToString
            ' The FD/FL prefix is read from the last segment of path element 0, not from the row's
            ' ID.
            If STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 2) = "FD" Then
                ' Marks the folder walk as an undo, which GETFOLDERFILE reads when checking
                ' subfolders in mode 2.
                BLNCHECKINPROCESS = False
                If blnClickOnGrid = True Then
                    GETFOLDERFILE(DTROW("ID").ToString, STRFILEPATH(1), 1)
                Else
                    GETFOLDERFILE(DTROW("ID").ToString, DTROW("NAME").ToString, 1)
                End If
                EditHashTable(DTROW("ID").ToString, True)
                Return True
            End If
            If STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 2) <> "FL" Then
                Return True
            End If
            ' The path is resolved again from the 10-character ID taken from the segment.
            STRFILEPATH = GetPath(STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10), "N").Split(">")
            Dim STRSECURITYID As String
            Dim STROWNERID As String
            Try
                If Not DTROW("SEID") Is Nothing Then
                    STRSECURITYID = DTROW("SEID")
                    STROWNERID = DTROW("OWNERID")
                End If
            Catch ex As Exception
            End Try
            ''''checking right for checkout file if has checkout file rights--start
            STRFILEPATH(1) = RemovePeriodFromFolderName(STRFILEPATH(1))
            Dim STRCHECKOUTFOLDER As String = Nothing
            ' Either the current user's own checkout or the UNDOCHECKOUT right allows the undo;
            ' otherwise a message is shown and False returned.
            If (IsCheckoutByMe(STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10)) = True) OrElse FileFolderRight(STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10), RIGHT.UNDOCHECKOUT) = True Then
                Dim fileIsOpen As Boolean = clsFile.IsFileOpen(CStr(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH) & STRFILEPATH(1).ToString))
                ' An open local copy blocks the undo before any flag changes.
                If fileIsOpen = True Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A138"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Return False
                End If
                If InStr(DTROW("NAME").ToString, ".") Then
                    If DTROW("NAME").ToString.Substring(DTROW("NAME").ToString.LastIndexOf(".")) = ".LNK" Then
                        ' For a shortcut, this clears the same set of rows that CHECKOUT flagged:
                        ' the shortcut, all rows sharing its LINKTO, and the target. The audit
                        ' uses the row's ID.
                        objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG=0,CHECKOUTBY = NULL WHERE FILEID ='" & STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10) & "' OR  LINKTO = (SELECT LINKTO FROM CONTAINER WHERE FILEID='" & DTROW("ID") & "') OR  FILEID= (SELECT LINKTO FROM CONTAINER WHERE FILEID='" & DTROW("ID") & "')")
                        AddEvent(CStr(DTROW("ID")), AuditEvent.UndoCheckout, "", AuditAccess.Access, 2)
                    Else
                        ' For a plain file, this clears the file and every shortcut linking to it,
                        ' and audits under the 10-character ID.
                        objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG=0,CHECKOUTBY = NULL WHERE FILEID ='" & STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10) & "' OR  LINKTO ='" & STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10) & "'")
                        AddEvent(STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10), AuditEvent.UndoCheckout, "", AuditAccess.Access, 2)
                    End If
                Else
                    objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG=0,CHECKOUTBY = NULL WHERE FILEID ='" & STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10) & "' OR  LINKTO ='" & STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10) & "'")
                    AddEvent(STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10), AuditEvent.UndoCheckout, "", AuditAccess.Access, 2)
                End If
                ' The XML entry is removed after the database update, whichever branch ran.
                RemoveCheckOutXML(STRIDPATH.Substring(STRIDPATH.LastIndexOf("\") + 1, 10))
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' The database is already updated at this point. The local copy, if present, has its
            ' attributes cleared so that a read-only file can be moved to the Recycle Bin, and any
            ' error from that move is ignored.
            STRCHECKOUTFOLDER = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)
            If IsFileFolderPhysicallyExist(STRCHECKOUTFOLDER & "\" & STRFILEPATH(1)) Then
                System.IO.File.SetAttributes(STRCHECKOUTFOLDER & "\" & STRFILEPATH(1), FileAttributes.Normal)
                Application.DoEvents()
                Try
                    SHFileOperation.MoveToRecycleBinSuppress(STRCHECKOUTFOLDER & "\" & STRFILEPATH(1))
                Catch ex As Exception
                End Try
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            UNDOCHECKOUT = False

        End Try
    End Function

    ''' <summary>
    ''' Stores the task flag and the security and owner IDs. No other member shown changes these
    ''' fields afterwards.
    ''' </summary>
    Public Sub New(Optional ByVal BLNTASK As Boolean = False,
                   Optional ByVal STRSECID As String = "", Optional ByVal STROID As String = "")
        Try
            BLNTASKCHECKIN = BLNTASK
            STROWNERID = STROID
            STRSECURITYID = STRSECID
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
End Class
