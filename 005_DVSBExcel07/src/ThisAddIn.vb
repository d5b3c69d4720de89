' Excel add-in code that keeps four ribbon buttons (check in, save, undo checkout, save as new) in
' step with whether the active workbook has an entry in ArrCheckOutDocument, and sends requests to
' another process. Workbook events fill and prune the tracking tables and switch the buttons,
' while the public functions each call check_DV_Before, start DVImport.MainModule.Main, send a
' "?"-separated message through DVImport.clsIPC and pass the reply string to
' clsReceiveIPC.ReceiveIPCMessage. Startup must run first, because the other members read
' ModMain.appVersion and ModMain.objApplication. The blnCheckinClose flag is shared between
' WorkbookBeforeClose and the functions that close workbooks themselves.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.Excel
Imports DVCommon
Imports DVImport

Partial Public Class ThisAddIn

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below can bind the Excel application events
    ''' to this class.
    ''' </summary>
    Friend WithEvents Application As Global.Microsoft.Office.Interop.Excel.Application

    Dim clsRecieveIpc As New clsReceiveIPC


    Private Declare Function DestroyWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean

    Private Sub ThisAddIn_Startup() Handles Me.Startup
        ' Takes the first two characters of the version string, so "12.0" becomes 12 and "16.0"
        ' becomes 16. SavetoDocsvault uses this number to choose .xlsx (above 11) or .xls, and it
        ' is sent in the ADSV, ADCO and ADVF messages.
        ModMain.appVersion = CDbl(Mid(Application.Version.ToString, 1, 2))
        ModMain.objApplication = Me.Application
    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown



    End Sub

    ''' <summary>
    ''' When any workbook is open, Save is enabled unless Save As New is already on. Save As New is
    ''' only switched on for checked-out workbooks, and those must keep Save disabled.
    ''' </summary>
    Private Sub Application_WindowActivate(ByVal Wb As Workbook, ByVal Wn As Window) Handles Application.WindowActivate

        If Application.Workbooks.Count > 0 Then

            If System.Runtime.InteropServices.Marshal.IsComObject(Application.Workbooks) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(Application.Workbooks)
            If Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True Then
            Else
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Set while this add-in closes a workbook itself, so that the nested WorkbookBeforeClose event
    ''' does not start a second check-in for the same workbook.
    ''' </summary>
    Dim blnCheckinClose As Boolean

    ''' <summary>
    ''' A checked-out workbook closed by the user is checked in instead. It is activated first
    ''' because CheckInFile works on ActiveWorkbook. CheckInFile then closes it through its own
    ''' prompt, which raises this event again with the flag set, so the inner call skips this
    ''' branch. The outer close is cancelled because the workbook has already been handled.
    ''' </summary>
    Private Sub Application_WorkbookBeforeClose(ByVal Wb As Workbook, ByRef Cancel As Boolean) Handles Application.WorkbookBeforeClose
        Try


            If ArrCheckOutDocument(Wb.FullName) IsNot Nothing Then
                If blnCheckinClose = False Then
                    blnCheckinClose = True
                    Wb.Activate()
                    CheckInFile(blnCheckinClose)
                    ' Also when CheckInFile left early, before its own reset.
                    blnCheckinClose = False
                    Cancel = True
                End If
            End If

            ' The count can be zero here once CheckInFile has closed the last workbook. With
            ' nothing open, all four buttons are disabled.
            If Application.Workbooks.Count = 0 Then

                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
            Else
                ' The ArrOpenDocument entry is only dropped when the close really goes ahead, so a
                ' cancelled close keeps the workbook tracked.
                If Cancel = False Then
                    RemoveHashTableData(ArrOpenDocument, Wb.FullName, False)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub Application_WorkbookActivate(ByVal Wb As Workbook) Handles Application.WorkbookActivate
        Try


            ' Same two button patterns as in WorkbookOpen and CheckInFile. A checked-out workbook
            ' gets check in, undo and save as new, and plain Save stays off. Any other workbook
            ' gets only Save.
            If ArrCheckOutDocument.Contains(Wb.FullName) Then
                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
            Else
                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub Application_WindowDeactivate(ByVal Wb As Workbook, ByVal Wn As Window) Handles Application.WindowDeactivate


        ' With a single workbook open, its window losing focus leaves nothing for the buttons to
        ' act on, so all four are disabled until an activate event enables them again.
        If Application.Workbooks.Count = 1 Then
            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Errors here are swallowed without logging, so a failed lookup simply leaves the workbook
    ''' untracked.
    ''' </summary>
    Private Sub Application_WorkbookOpen(ByVal Wb As Workbook) Handles Application.WorkbookOpen

        Dim wbName As String
        wbName = Wb.FullName

        Try

            If check_DV_Before(False) = False Then
                Exit Sub
            End If

            If wbName <> "" Then


                Dim Strversion As String
                ' A non-Nothing result marks the workbook as checked out, and the string is stored
                ' as the value for its full-path key. That value is later sent as the version
                ' field in the ADSV, ADUC and ADCI messages.
                Strversion = DVCommon.ModMain.FindXMlText(wbName)
                If Strversion IsNot Nothing Then

                    ModMain.AddHashTableData(ArrCheckOutDocument, wbName, Strversion)
                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
                Else
                    Dim strHashVersion As String
                    strHashVersion = DVCommon.ModMain.FindViewFileXmlValue(wbName)
                    If Not strHashVersion Is Nothing Then
                        Dim args(0) As String
                        ' DVImport.MainModule.Main is run before its HashOpenDocuments table is
                        ' written, the same start-up step every request below performs first.
                        DVImport.MainModule.Main(args)
                        ModMain.AddHashTableData(DVImport.MainModule.HashOpenDocuments, wbName, strHashVersion)
                    End If

                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                End If

            End If


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' The param argument becomes the fourth field of the ADSV message, for example "SN" from
    ''' SaveasNewFile. A saved workbook is sent by its own path; for a checked-out one, a follow-up
    ''' ADUC request is sent afterwards.
    ''' </summary>
    Public Function SavetoDocsvault(ByVal param As String) As Boolean

        Dim SavePath As String = ""

        Try
            If check_DV_Before(True) = False Then
                Exit Function
            End If

            Dim workbookName As String = String.Empty
            Dim CheckOutFileName As String = String.Empty
            Dim bln_check_Savenew As Boolean
            bln_check_Savenew = False

            If ModMain.objApplication.Workbooks.Count = 0 Then

                MsgBox(My.Resources.msg2, MsgBoxStyle.Information, strDVTitleClient)
                Exit Function
            Else

                'Related for Save as
                If Application.ActiveWorkbook.Path = "" Then

                    If SavePath = "" Then
                        Dim strVersion As String = ""
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath + "Docsvault\Addins\Src")
                        SavePath = System.IO.Path.GetTempPath & "Docsvault\" & "Addins\Src\" & Application.ActiveWorkbook.Name

                        If ModMain.appVersion > 11 Then
                            If SavePath.EndsWith(".xlsx") = False Then
                                SavePath = SavePath + ".xlsx"
                            End If
                            Application.ActiveWorkbook.SaveAs(SavePath)
                        Else
                            If SavePath.EndsWith(".xls") = False Then
                                SavePath = SavePath + ".xls"
                            End If
                            Application.ActiveWorkbook.SaveAs(SavePath)
                        End If
                    End If
                Else
                    ' For a workbook that is not checked out this lookup gives Nothing. VB
                    ' compares Nothing equal to String.Empty, so the condition further down stays
                    ' False and no ADUC request is sent.
                    workbookName = ArrCheckOutDocument(Application.ActiveWorkbook.FullName)
                    CheckOutFileName = Application.ActiveWorkbook.FullName
                    bln_check_Savenew = True
                    SavePath = Application.ActiveWorkbook.FullName
                End If

                'call import functionality
            End If
            Dim args(0) As String
            DVImport.MainModule.Main(args)

            Dim clientParam As New DVImport.clsIPC

            ' The fields are action, file path, version number, param and a fixed trailing tag,
            ' for example "ADSV?C:\x\Book1.xlsx?12?SN?" followed by the tag.
            clientParam.MessageParse("ADSV?" & SavePath & "?" & ModMain.appVersion & "?" & param & "?DOCSVAULT_TO_EXCEL")
            Dim strvalue As String = clientParam.ReturnMessageIPC
            Dim clsServerParam As New clsReceiveIPC
            clsServerParam.ReceiveIPCMessage(strvalue)
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True

            Threading.Thread.Sleep(1000)
            ' The follow-up request is skipped when the reply is exactly "DVSV||||0" or when the
            ' workbook was not saved from a checked-out path. Otherwise ADUC is sent with the same
            ' path and stored version, and the checked-out button set is restored.
            If strvalue <> "DVSV||||0" And bln_check_Savenew = True And workbookName <> String.Empty And CheckOutFileName <> String.Empty Then

                clientParam.MessageParse("ADUC?" + CheckOutFileName + "?" + workbookName + "?DOCSVAULT_TO_EXCEL")
                strvalue = clientParam.ReturnMessageIPC
                clsServerParam.ReceiveIPCMessage(strvalue)

                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True

            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False

        End Try
    End Function


    ''' <summary>
    ''' The function returns False (its default) on every early exit, and also when the user answers
    ''' No or Cancel, because no check-in request is sent in those cases.
    ''' </summary>
    Public Function CheckInFile(Optional ByVal blnClose As Boolean = True) As Boolean

        Try
            If check_DV_Before(True) = False Then
                Exit Function
            End If

            If ModMain.objApplication.Workbooks.Count = 0 Then

                MsgBox(My.Resources.msg2, MsgBoxStyle.Information, strDVTitleClient)
                Exit Function
            Else
                ' The version and full name are read before the workbook is closed, since
                ' ActiveWorkbook points to another workbook, or to none, afterwards.
                Dim workbookName As String = ArrCheckOutDocument(Application.ActiveWorkbook.FullName)
                Dim CheckOutFileName As String = Application.ActiveWorkbook.FullName

                ' The default True raises the flag before the Close calls below, so
                ' WorkbookBeforeClose skips its own check-in for this workbook.
                If blnClose = True Then
                    blnCheckinClose = blnClose
                End If
                Dim bln_check_filesaved As Boolean = False
                ' For an unsaved workbook, Yes saves and closes it and goes on to check it in. No
                ' closes it and discards the changes without checking it in. Cancel leaves it open
                ' and sends nothing.
                If Application.ActiveWorkbook.Saved <> True Then

                    Select Case MessageBox.Show(String.Format(My.Resources.msg3, Application.ActiveWorkbook.Name), strDVTitleClient, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        Case DialogResult.Yes
                            Application.ActiveWorkbook.Close(True)
                            bln_check_filesaved = True
                        Case DialogResult.No
                            Application.ActiveWorkbook.Close(False)
                        Case DialogResult.Cancel

                        Case DialogResult.Abort

                        Case DialogResult.Retry

                        Case DialogResult.Ignore

                    End Select
                Else
                    Application.ActiveWorkbook.Close()
                    bln_check_filesaved = True
                End If

                blnCheckinClose = False


                If bln_check_filesaved = True Then

                    Dim args(0) As String
                    DVImport.MainModule.Main(args)

                    Dim clientParam As New DVImport.clsIPC
                    clientParam.MessageParse("ADCI?" + CheckOutFileName + "?" + workbookName + "?SV?DOCSVAULT_TO_EXCEL")
                    Dim strvalue As String = clientParam.ReturnMessageIPC
                    ' A reply beginning with "DVCI|0|" gets the closed file's path appended before
                    ' it is handed to ReceiveIPCMessage.
                    If strvalue.StartsWith("DVCI|0|") Then
                        strvalue = strvalue & "|" & CheckOutFileName
                    End If

                    Dim clsServerParam As New clsReceiveIPC
                    clsServerParam.ReceiveIPCMessage(strvalue)

                    CheckInFile = True
                    ' After the close, ActiveWorkbook is Nothing when no workbook remains.
                    ' Otherwise the buttons are rebuilt for the newly active workbook, looked up
                    ' by Path & "\" & Name, its full-path key.
                    If IsNothing(Application.ActiveWorkbook) = False Then
                        If ArrCheckOutDocument.Contains(Application.ActiveWorkbook.Path & "\" & Application.ActiveWorkbook.Name) Then
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
                        Else
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                        End If
                    End If


                End If

            End If
        Catch ex As Exception
            CheckInFile = False
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function UndoCheckoutFile() As Boolean
        Try
            If check_DV_Before(True) = False Then
                Exit Function
            End If

            ' Both values are captured before Close for the same reason as in CheckInFile. The
            ' flag stays raised only during Close, so WorkbookBeforeClose does not turn the undo
            ' into a check-in.
            Dim workbookName As String = ArrCheckOutDocument(Application.ActiveWorkbook.FullName)
            Dim CheckOutFileName As String = Application.ActiveWorkbook.FullName

            blnCheckinClose = True
            Application.ActiveWorkbook.Close()
            blnCheckinClose = False

            Dim args(0) As String
            DVImport.MainModule.Main(args)

            Dim clientParam As New DVImport.clsIPC

            ' The ADUC message carries the path and the stored version of the workbook just
            ' closed.
            clientParam.MessageParse("ADUC?" + CheckOutFileName + "?" + workbookName + "?DOCSVAULT_TO_EXCEL")
            Dim strvalue As String = clientParam.ReturnMessageIPC
            Dim clsServerParam As New clsReceiveIPC
            clsServerParam.ReceiveIPCMessage(strvalue)
            Return True

        Catch ex As Exception
            UndoCheckoutFile = False
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function SaveasNewFile() As Boolean

        Try
            If check_DV_Before(True) = False Then
                Exit Function
            End If

            ' SavetoDocsvault repeats check_DV_Before, so the check runs twice on this path.
            Return SavetoDocsvault("SN")

        Catch ex As Exception
            SaveasNewFile = False
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function CheckOutToEdit() As Boolean
        Try

            If check_DV_Before(True) = False Then
                Exit Function
            End If

            ' The fields default to "0" and "" when no workbook is open, when the active one is
            ' already checked out, or when it has no ArrOpenDocument entry. A workbook under the
            ' temp folder always takes its ArrOpenDocument value, whatever that is.
            Dim workbookName, FullName As String
            If Application.Workbooks.Count = 0 Then

                workbookName = "0"
                FullName = ""
            Else
                If ArrCheckOutDocument.ContainsKey(Application.ActiveWorkbook.FullName) = True Then
                    workbookName = "0"
                    FullName = ""

                Else
                    If Application.ActiveWorkbook.FullName.ToString.Contains(System.IO.Path.GetTempPath + "Docsvault") Then
                        workbookName = ArrOpenDocument(Application.ActiveWorkbook.FullName)
                        FullName = Application.ActiveWorkbook.FullName

                    ElseIf ArrOpenDocument(Application.ActiveWorkbook.FullName) Is Nothing Then
                        workbookName = "0"
                        FullName = ""
                    Else
                        workbookName = ArrOpenDocument(Application.ActiveWorkbook.FullName)
                        FullName = Application.ActiveWorkbook.FullName

                    End If
                End If

            End If
            Dim args(0) As String
            DVImport.MainModule.Main(args)

            Dim clientParam As New DVImport.clsIPC

            ' With no workbook open and appVersion 12, the message is "ADCO?Check out File
            ' Path?12?0??" followed by the trailing tag.
            clientParam.MessageParse("ADCO?Check out File Path?" + CStr(ModMain.appVersion) + "?" + workbookName + "?" + FullName + "?DOCSVAULT_TO_EXCEL")
            Dim strvalue As String = clientParam.ReturnMessageIPC
            Dim clsServerParam As New clsReceiveIPC
            clsServerParam.ReceiveIPCMessage(strvalue)
            Return True

        Catch ex As Exception
            CheckOutToEdit = False
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Function
    Public Function ViewFile() As Boolean
        Try
            If check_DV_Before(True) = False Then
                Exit Function
            End If

            Dim args(0) As String
            DVImport.MainModule.Main(args)

            Dim clientParam As New DVImport.clsIPC

            ' Only the action, the fixed label, the version number and the tag are sent. No
            ' workbook data is included, so this works with no workbook open.
            clientParam.MessageParse("ADVF?View File Path?" + CStr(ModMain.appVersion) + "?DOCSVAULT_TO_EXCEL")
            Dim strvalue As String = clientParam.ReturnMessageIPC
            Dim clsServerParam As New clsReceiveIPC
            clsServerParam.ReceiveIPCMessage(strvalue)
            Return True
        Catch ex As Exception
            ViewFile = False
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function
End Class
