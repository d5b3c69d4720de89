Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.IO
Imports System.Security
Imports MelranexBL
Imports PDFSignDll.PFXSign
Imports DVCommon
Imports Microsoft
Imports System.Data.SqlClient
Imports GdPicture10
Imports dvListExportAs
Imports OpenVault
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports DevExpress.XtraEditors

Partial Public Class frmSignDocument
    Inherits DevExpress.XtraEditors.XtraForm

    Dim arrsignobjs As New ArrayList
    Dim cntrannot As Integer = 0
    Dim InputPDF1 As New GdPicturePDF
    Public blnshowsignpnl As Boolean = False
    Public blnsign As Boolean = False

    Public blntest As Boolean = False
    Dim blnpromptformessage As Boolean = True
    Dim blndocumentisdigitallysigned As Boolean = False
    Dim blninvisblesign As Boolean = False, blnAdvancedSign As Boolean = False

    Dim blnSignAllPages As Boolean = False, blnInvisibleCertify As Boolean = False, blnVisibleCertify As Boolean = False
    Dim blncustomtext_Name As Boolean = False
    Dim blnsign_date As Boolean = False
    Dim blnsign_initials As Boolean = False
    Dim blnsign_name As Boolean = False
    Dim blnsign_firstnm As Boolean = False
    Dim blnsign_lastnm As Boolean = False
    Dim blnsign_email As Boolean = False
    Dim blnsign_comp As Boolean = False
    Dim blnsign_text As Boolean = False
    Dim blnsign_title As Boolean = False
    Dim blncross As Boolean = False
    Dim blncheckbox As Boolean = False
    Dim cntr As Integer = 1
    Dim oGdPictureImaging As New GdPicture10.GdPictureImaging
    Dim InputPDF As New GdPicturePDF
    Dim clr1 As Color = Color.Chartreuse
    ''' <summary>
    ''' This is the same colour as clr1 with alpha 50 out of 255, so it is mostly transparent.
    ''' </summary>
    Dim clr As Color = Color.FromArgb(50, clr1.R, clr1.G, clr1.B)
    Dim STRSIGNID As String = "" 'Sign ID to be passed to pdfsign dll as an attribute Sign.SignatureId
    Dim SIGN_NAME As String = "" 'this is to be passed to Sign.Name
    ''' <summary>
    ''' The Boolean False is converted on assignment, so this String starts as "False".
    ''' </summary>
    Dim BLNSIGNNAME As String = False  'This is the string of TRUE/FALSE to be passed for the SHOWSIGNDETAILS.ShowName 
    Dim SIGN_REASON As String = "" 'This is the reason to be passed for Sign.Reason
    Dim SIGN_TIMESTAMP As Boolean = False 'This is to check if the person has the introduction to show timestamp/supply the timestamp server or not INCLUDE TIME STAMP YES OR NO
    Dim SIGN_TIMESTAMP_FORMAT As String = "" 'This is the timestamp formate to be given to the PictureText.TimeFormat which is uesd as TEXT on the timestamp box
    Dim SIGN_DESIG As String = "" 'This is the designation to be given for Sign.ContactInfo
    Dim SIGN_CONTACTINFO As String = "" 'This is the email address to be given for Sign.ContactInfo
    Dim SIGN_COMPANY As String = "" 'This is the company address to be given for Sign.Location
    Dim BLNCERTIFY As Boolean = False     ' This indicates if the person is certifying or not INVINCERTIFY OR VISIBLECERTIFY OR NEITHER
    Dim intCERTIFY As Integer = -1    ' this is the certification type and indicates to do what kind of certification should be done
    Dim SIGN_CUSTOMTEXT As String = ""    'This is the custom text to be keyed in by the user in the Customtext box which is given as TEXT to the Sign.customtext
    Dim blnchanged As Boolean = False
    Dim PDFSign As New PDFSign
    Dim DTCERT As New DataTable
    Dim blnclose As Boolean = False
    Dim blnundocheckoutfrommain As Boolean = False
    Dim sign_cntr As Integer = 0
    Dim dtlog As New DataTable
    'dv_3.2_recordnumber
    Public Property SignDocOtherThanPDF As Boolean = False
    Private Sub frmSignDocument_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' InputPDF1 is closed before the thread is suspended, because the existing comment
            ' notes that skipping it throws. A close through the prompt below does this only once
            ' the prompt is confirmed.
            If blnclose = True AndAlso thrsign IsNot Nothing Then
                If Not thrsign.ThreadState = ThreadState.Stopped Then
                    'Call the closedocument method here. otherwise it is throwing exception.
                    InputPDF1.CloseDocument()
                    thrsign.Suspend()

                End If
            End If
            ' The stored setting has the form "width,height,x,y,maximized", with 1 meaning
            ' maximized.
            Dim STRMAX As Short
            If Me.WindowState = FormWindowState.Maximized Then
                STRMAX = 1
            Else
                STRMAX = 0
            End If
            ' Nothing is saved when closing from the minimized state, so the last saved size and
            ' position stay in effect.
            If Not Me.WindowState = FormWindowState.Minimized Then
                If STRMAX = 1 Then
                    ' While maximized, the current bounds are those of the maximized window, so
                    ' the normal size and position read at construction are written back and only
                    ' the flag changes. For example, "900,700,50,40,0" becomes "900,700,50,40,1".
                    objUserDefaults.SetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.DigitalSignatureWindowSize, DIGSIGN_SIZE.Split(",")(0).ToString & "," & DIGSIGN_SIZE.Split(",")(1).ToString & "," & DIGSIGN_SIZE.Split(",")(2).ToString & "," & DIGSIGN_SIZE.Split(",")(3).ToString & "," & STRMAX)
                Else
                    objUserDefaults.SetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.DigitalSignatureWindowSize, Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & STRMAX)
                End If
            End If
            ' blnclose is set on every path where the form closes itself, so those closes skip the
            ' check-in prompt.
            If blnclose = False Then
                Dim frm As frmPDFEditorClose
                If blnchanged = True Then

                    frm = New frmPDFEditorClose(True, True)
                Else
                    frm = New frmPDFEditorClose(False, True)
                End If
                If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' This is set before check-in or undo so that loadSignatureProps stops at its
                    ' next check instead of invoking into a closing form.
                    blnstopthreadSign = True
                    If thrsign IsNot Nothing AndAlso Not thrsign.ThreadState = ThreadState.Stopped Then
                        InputPDF1.CloseDocument()
                        thrsign.Suspend()
                    End If
                    If frm.rdoOption.SelectedIndex = 0 Then
                        ' save changes and undo check out.
                        Me.tbtnCheckIn_ItemClick(btnSave, Nothing)
                    ElseIf frm.rdoOption.SelectedIndex = 1 Then
                        blnundocheckoutfrommain = True
                        Me.tbtnUndoCheckout_ItemClick(btnCancel_UndoCheckout, Nothing)
                        ' undo check out
                    End If
                Else
                    ' Anything other than OK on the prompt keeps the form open.
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.DataBaseLogFile, ex)
        End Try
    End Sub


    Private Sub frmSignDocument_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            LoadApplicationIcon(Me)
            ' The extension test is case-insensitive and matches any name ending in "PDF", even
            ' without a dot. Other files close the form at once without the prompt.
            If strfile.ToUpper(Cl_En).EndsWith("PDF") = True Then
                GdViewerSign.DisplayFromFile(strfile)
                totalpg = GdViewerSign.PageCount
                crntpg = 1
                ' Only tr-TR and de-DE change the culture of thrsign; any other value leaves it as
                ' it was, as does a missing key or value.
                Dim linfo As String = Convert.ToString(Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False)?.GetValue("LNCULTURE"))

                Select Case linfo
                    Case "tr-TR"
                        thrsign.CurrentCulture = New System.Globalization.CultureInfo("tr-TR", False)
                        thrsign.CurrentUICulture = New System.Globalization.CultureInfo("tr-TR", False)

                    Case "de-DE"
                        thrsign.CurrentCulture = New System.Globalization.CultureInfo("de-DE", False)
                        thrsign.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", False)

                End Select

                ''Getting Cert file details
                SIGN_NAME = DTCERT.Rows(0).Item("COMMONNAME")
                createtablelog()
                If CInt(objUserDefaults.GetTagCodeValue(15)) = 1 Then GdViewerSign.MouseWheelMode = CType(2, ViewerMouseWheelMode) Else GdViewerSign.MouseWheelMode = CType(0, ViewerMouseWheelMode)
                m_CurrentThumbnail = 0
                blnThreadStoped = False ' This has to set when it starts raplying the new page to the thread, Here we start the thread first time when the document is loaded
                ' Apostrophes in the user id are doubled so the value stays inside the SQL
                ' literal. Only the WEB_SIGNATURE and WEB_INITIALS rows are read.
                dtsignatures = objDB.cmdDataTable("SELECT  SIGNID ,SIGNATURE.USERID, SIGNNAME, IMAGE_OR_TEXT, TIMESTAMP, TIMESTAMP_FORMAT, IMAGEFILE, SIGN_TEXT, FONT, USEDFOR, DESIGNATION, SIGN_VISIBLE,  CONTACTINFO, COMPANYNAME, CUSTOMTEXT, NAME, DEFAULTSIGN, EMAILID, FINALIMAGE FROM  SIGNATURE, USERMASTER  WHERE SIGNATURE.USERID= '" & Replace(MainModule.strUserId, "'", "''") & "' AND SIGNATURE.USERID=USERMASTER.USERID AND (SIGNATURE.SIGNNAME='WEB_SIGNATURE' OR SIGNATURE.SIGNNAME='WEB_INITIALS')")
                If dtsignatures.Rows.Count = 0 OrElse IsDBNull(dtsignatures.Rows(0)("NAME")) Then
                    'Checking whether the user full name is available or not not available
                    struserfullname_SI = MainModule.strUserFullName
                    ' With no saved signature, or one without the signer's details (the pair Manage
                    ' Sign saves), the defaults come from the full name. "A B C" gives
                    ' first name "A" and last name "B", and the remaining words are dropped. A
                    ' single word becomes the first name, and the last name is empty.
                    If MainModule.strUserFullName.Split(" ").Count >= 2 Then
                        struserfirstname_SI = MainModule.strUserFullName.Split(" ")(0)
                        struserlastname_SI = MainModule.strUserFullName.Split(" ")(1)
                    Else
                        struserfirstname_SI = MainModule.strUserFullName
                        struserlastname_SI = ""
                    End If
                    struseremail_SI = MainModule.strUserEmail
                    strcompany_SI = objDB.cmdExecuteScalar("SELECT COMPANYNAME FROM SETTING", False).ToString 'This is to fill the company name in the company name field

                End If
            Else
                blnclose = True
                Me.Close()
            End If

            DISPLAY_PAGENO() ' DISPLAY PAGES ALL THE TIME WHENEVER THE USER NAVIGATES TO ANY PAGE
        Catch ex As Exception

            WriteLogError(LogLocation.DataBaseLogFile, ex)
        End Try

    End Sub
    ''' <summary>
    ''' This reads every signature from strfile and pushes the results to the UI through Invoke, so
    ''' it can run off the UI thread.
    ''' </summary>
    Private Sub loadSignatureProps()
        Dim COUNT As Integer
        Dim blnSignatureProperty As Boolean = True
        Dim blnDocCertificationProp As Boolean = True
        Try
            If InputPDF1.LoadFromFile(strfile, False) = GdPictureStatus.OK Then
                COUNT = InputPDF1.GetSignatureCount
                If COUNT > 0 Then
                    blndocumentisdigitallysigned = True
                Else
                    blndocumentisdigitallysigned = False
                End If
                ' blnstopthreadSign is checked between steps so that closing the form ends the
                ' loop early. The Finally block still closes InputPDF1 on these exits.
                If blnstopthreadSign = True Then Exit Sub
                If COUNT > 0 Then
                    MyBase.Invoke(showdisplaySignPnl, My.Resources.PDFViewer_strstatus2)
                Else

                    ' With no signatures, this status is shown and the tree is left empty.
                    blnSignatureProperty = False
                    MyBase.Invoke(showdisplaySignPnl, My.Resources.PDFViewer_strstatus4)
                End If
                If COUNT > 0 Then


                    Dim m_remainingSignatureCount As Integer
                    For ICOUNT As Integer = 0 To COUNT - 1
                        'NOW READ EACH PROPERTY FOR EACH SIGNATURE FROM GDPICTURE AND CALL THE METHOD TO DISPLAY ON TREEVIEW
                        Dim m_Name As String
                        Dim m_Reason1 As String
                        Dim m_BlockCoverSign As String
                        Dim m_digestAlgoritm As String
                        Dim m_UsageRight As String
                        Dim m_UsageRights As Date
                        Dim m_X_Coord As Single
                        Dim m_Y_Coord As Single
                        Dim m_Width As Single
                        Dim m_Height As Single
                        Dim m_PageNo As Integer
                        Dim m_Valid As Boolean
                        Dim m_DocCertification As Boolean
                        Dim m_CertifyLevel As String
                        Dim m_DateTime As String
                        Dim m_SigningTime As Date
                        Dim m_SigningTimeConstraints As Date
                        Dim m_RevocationCheckInfo As String

                        InputPDF1.GetSignatureProperties(ICOUNT, m_Name, m_Reason1, m_BlockCoverSign, m_digestAlgoritm, m_UsageRight, m_X_Coord, m_Y_Coord, m_Width, m_Height, m_PageNo, m_Valid, m_DocCertification, m_CertifyLevel, m_DateTime, m_SigningTime, m_SigningTimeConstraints, m_RevocationCheckInfo, m_remainingSignatureCount, m_UsageRights)
                        If blnstopthreadSign = True Then Exit Sub
                        Dim arg() As Object = {blnSignatureProperty, ICOUNT, m_Name, m_Reason1, m_BlockCoverSign, m_digestAlgoritm, m_UsageRight, m_X_Coord, m_Y_Coord, m_Width, m_Height, m_PageNo, m_Valid, m_DocCertification, m_CertifyLevel, m_DateTime, m_SigningTime, m_SigningTimeConstraints, m_RevocationCheckInfo, m_remainingSignatureCount, m_UsageRights}
                        MyBase.Invoke(showdisplayTree, arg)
                        ' blnSignatureProperty stays True only while every signature reports
                        ' document certification.
                        If blnSignatureProperty = True Then blnSignatureProperty = m_DocCertification
                        ' blnDocCertificationProp stays True only while every signature reports
                        ' itself valid.
                        If blnDocCertificationProp = True Then blnDocCertificationProp = m_Valid
                    Next
                    If blnstopthreadSign = True Then Exit Sub
                    ' strstatus1 is shown only when all signatures certify the document and all
                    ' are valid.
                    If blnSignatureProperty = True And blnDocCertificationProp = True Then
                        MyBase.Invoke(showdisplaySignPnl, My.Resources.PDFViewer_strstatus1)
                    ElseIf blnSignatureProperty = False Then
                        MyBase.Invoke(showdisplaySignPnl, My.Resources.PDFViewer_strstatus5)
                    ElseIf blnDocCertificationProp = False Then
                        MyBase.Invoke(showdisplaySignPnl, My.Resources.PDFViewer_strstatus3)
                    End If
                End If
            Else
                WriteLog(strfile + " The file can't be opened to view signature.")
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.DataBaseLogFile, ex)
        Finally
            ' The document is closed on every path, including the early exits above.
            InputPDF1.CloseDocument()
        End Try
    End Sub
#Region "VARIABLES"

    Dim strtimeserver As String
    Dim STRREASON As String
    Dim STRLOCATION As String
    Dim STRCNTCTINFO As String
    'certification types
    Dim blnCERTIFYNONE As Boolean
    Dim blnCERTIFYSIGNONLY As Boolean
    Dim blnCERTIFYNOCHNGSALWD As Boolean
    Dim blnCERTIFYSIGNNOCHNGSALWD As Boolean
    Dim blnCERTIFYFILLFRMSALWD As Boolean
    Dim blnCERTIFYSIGNFILLFRMSALWD As Boolean
    Public Delegate Sub Display(ByVal strstatus As String)
    Dim addThumb As Display = New Display(AddressOf thDisplayThumbnails)
#End Region
#Region "Sign Events"


    Public Sub New()
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal strfladrs As String, ByVal iDigisign As String, Optional ByVal _StrID As String = "")
        MyBase.New()

        DIGSIGN_SIZE = objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.DigitalSignatureWindowSize)
        ' A missing setting is treated as zero width and height, which opens the form maximized.
        If DIGSIGN_SIZE Is Nothing OrElse DIGSIGN_SIZE = "" Then DIGSIGN_SIZE = "0,0,0,0,0"
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The setting must hold five comma-separated values. Each value is converted implicitly
        ' where it is compared or used as a size or coordinate.
        Dim arrstr() As String = DIGSIGN_SIZE.Split(",")
        If arrstr(4) = 1 OrElse (arrstr(0) = 0 And arrstr(1) = 0) Then
            Me.WindowState = FormWindowState.Maximized
            Dim pnt As Point = New Point(arrstr(2), arrstr(3))
            Dim ValX As Integer = 0
            ' The screen widths are summed, so monitors are treated as lying side by side. Height
            ' is checked only against the primary screen. For example, two 1920-wide screens give
            ' 3840, so x=3000 with width 1000 resets the position to 0,0.
            For i As Integer = 0 To Screen.AllScreens.Length - 1
                ValX += Screen.AllScreens(i).Bounds.Width
            Next
            ' Negative coordinates also reset the position to 0,0, which rules out monitors placed
            ' left of or above the primary one.
            If pnt.X + Me.Width > ValX Or pnt.Y + Me.Height > Screen.PrimaryScreen.Bounds.Height Or pnt.X < 0 Or pnt.Y < 0 Then
                pnt = New Point(0, 0)
            End If
            Me.Location = pnt
        Else
            Me.WindowState = FormWindowState.Normal
            Me.Size = New Size(arrstr(0), arrstr(1))
            Dim pnt As Point = New Point(arrstr(2), arrstr(3))
            Dim ValX As Integer = 0
            For i As Integer = 0 To Screen.AllScreens.Length - 1
                ValX += Screen.AllScreens(i).Bounds.Width
            Next
            If pnt.X + Me.Width > ValX Or pnt.Y + Me.Height > Screen.PrimaryScreen.Bounds.Height Or pnt.X < 0 Or pnt.Y < 0 Then
                pnt = New Point(0, 0)
            End If
            Me.Location = pnt
        End If
        'Add any initialization after the InitializeComponent() call.
        strid = _StrID    'TO CHECK WHETHER THEY WANT TO POP UP UNDO CHECKOUT MSG OR NOT
        ' strfile must be set before the extension checks below and before Load reads it.
        strfile = strfladrs ' Assigns the selected row path to the variable strfile
        Dim licM As New GdPicture10.LicenseManager

        licM.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY")
        GdViewerSign.SetAnnotationEditorMode(True)


        Me.Text = Me.Text & "-" & System.IO.Path.GetFileName(strfile)
        ' Only certificates with STATUS=0 for the current user are loaded.
        DTCERT = objDB.cmdDataTable("SELECT CRID, USERID, CRTNO, CRTFILE, PFXFILE, PASSWORD, EXPIRY, COMMONNAME, EMAIL_ADD, STATUS FROM CERTIFICATES WHERE USERID ='" & Replace(strUserId, "'", "''") & "' AND STATUS=0")
        If DTCERT.Rows.Count = 0 Then
            blnDonotshowform = True
            XtraMessageBox.Show(Message("A407"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The checkout is undone through the workflow path when the focused explorer node
            ' belongs to the WORKFLOW root, and through clsFile otherwise.
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                undoWorkflowDoc()
            Else
                clsFile.UndoCheckOut()
            End If

            blnclose = True
            Me.Close()
            Exit Sub
        End If
        '***************************************************************************************************
        If strfile.ToUpper(Cl_En).EndsWith("PDF") = True Then
            ' This and the following failure checks all show a message, close the PDF, undo the
            ' checkout and set blnclose so that closing skips the check-in prompt. Files that are
            ' not PDFs skip these checks.
            If InputPDF.LoadFromFile(strfile, False) = GdPictureStatus.OK Then
            Else
                blnDonotshowform = True
                XtraMessageBox.Show(Me, Message("A165"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                InputPDF.CloseDocument()
                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                    undoWorkflowDoc()
                Else
                    clsFile.UndoCheckOut()
                End If
                blnclose = True
                Exit Sub
            End If
            ' Encrypted PDFs are refused with their own message.
            If InputPDF.IsEncrypted Then
                blnDonotshowform = True
                XtraMessageBox.Show(Me, Message("A417"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                InputPDF.CloseDocument()
                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                    undoWorkflowDoc()
                Else
                    clsFile.UndoCheckOut()
                End If
                blnclose = True
                Exit Sub
            End If
            InputPDF.SelectPage(1)
            GdViewerSign.DisplayFromFile(strfladrs)

            ' Page 1 is rendered at 200 DPI, and a returned image id of 0 means rendering failed.
            m_imageSignature = InputPDF.RenderPageToGdPictureImage(200, True)
            If m_imageSignature = 0 Then
                blnDonotshowform = True
                XtraMessageBox.Show(Me, Message("A165"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                InputPDF.CloseDocument()
                GdViewerSign.CloseDocument()
                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                    undoWorkflowDoc()
                Else
                    clsFile.UndoCheckOut()
                End If
                blnclose = True
                Exit Sub
            End If
        End If

    End Sub
    Private Sub GdViewerSign_AnnotationClicked(AnnotationIdx As Integer) Handles GdViewerSign.AnnotationClicked


    End Sub


#End Region
End Class
