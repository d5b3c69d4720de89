' Checks a chosen OCR language before saving it as a user setting. The language name is
' upper-cased and matched against a fixed list of keys, and each key has its own data file under
' the OCR folder beside the executable. If that file exists, the setting
' Unstructured_Translation_Destination_Language gets the Tesseract_Dict value for the key,
' removeChk_otherbtns_ocr is called with the caller's original argument, and True is returned. If
' the file is missing, the user is asked whether to fetch it. A Yes opens frmDownloadOCR modally,
' and only an OK result leads to the same success steps; any other result releases that language's
' toggle button, shows an error and returns False. Unlisted names, a No answer and any exception
' all end in False.
Imports System.IO.Directory
Imports System.IO.File
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraSplashScreen
Imports System.IO
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraNavBar.ViewInfo
Imports DevExpress.XtraCharts
Imports System.DirectoryServices
Imports dvEForms
Imports MelranexBL

Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Checks if OCR language traineddata is available and returns boolean value
    ''' </summary>
    Private Function Check_OCR_langauage(ByVal Language) As Boolean
        ' The dialogs, setting writes and button changes all run inside one Try, so an error in
        ' any case ends in the Catch instead of reaching the caller. The result is set to True
        ' only as the last step of a success path, so an exception before that point leaves the
        ' Boolean default, False.
        Try
            ' This upper-cased copy is used only for matching the Case keys and building the
            ' dictionary and download-form arguments. The untouched argument is what
            ' removeChk_otherbtns_ocr receives later, so callers may pass any casing.
            Dim Language_ As String
            ' Language has no declared type, so it arrives as Object and is converted to text
            ' first. ToUpper with Cl_En as the culture makes the match case-insensitive:
            ' "Danish-Fraktur" becomes "DANISH-FRAKTUR" and selects that case. A Nothing argument
            ' fails on ToString and goes to the Catch, which returns False.
            Language_ = Language.ToString.ToUpper(Cl_En)
            ' Each Case compares the whole string exactly, so "CHINESE SIMPLIFIED" with a space
            ' matches nothing. There is no Case Else, so an unlisted name runs no branch, changes
            ' no setting or button, and returns False. The keys are not all in alphabetical order,
            ' but each appears once, so their order never changes which branch runs.
            Select Case Language_
                ' This case is the pattern for every case below: check for the data file, then
                ' either store the setting at once or go through the ask-and-download path. The
                ' later cases differ only in the file name, the dictionary key and the toggle
                ' button they clear.
                Case "ARABIC"
                    ' The path is the startup folder plus "\OCR\" plus the file name, so every
                    ' language file must sit in that one subfolder. File.Exists returns False
                    ' rather than throwing for a missing file, a bad path or denied access, and
                    ' each of these leads to the download prompt below.
                    If File.Exists(Application.StartupPath + "\OCR\ara.traineddata") = False Then
                        ' Holds the Yes/No result of the message box as an Integer. The comparison
                        ' with DialogResult.Yes below works through Visual Basic's implicit
                        ' enum-to-number conversion.
                        Dim ans As Integer
                        ' The prompt text comes from Message for key A338 and the title from
                        ' strDVTitleClient. Passing Me makes the box modal to this form, so the
                        ' rest of the case waits for the answer.
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' Only Yes continues. On No nothing more runs in this case: no error
                        ' message appears, tbtnArabic keeps its state, and the function returns
                        ' the Boolean default False.
                        If ans = Windows.Forms.DialogResult.Yes Then
                            ' The download form receives the same upper-case key as this Case, so
                            ' it always gets one of the listed spellings and never the caller's
                            ' raw text.
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("ARABIC")
                            ' Cancel, closing the window or any
                            ' other result falls to the failure path.
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                ' Runs only after the download form returns OK. The value written
                                ' is the Tesseract_Dict entry for "ARABIC", not the display name,
                                ' so the setting holds whatever that dictionary maps the key to.
                                objUserDefaults.SetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("ARABIC"))
                                ' Gets the caller's original argument, such as "Arabic", not the
                                ' upper-cased copy, and runs after the setting is written. If this
                                ' call throws, the setting has already changed but the result
                                ' stays False.
                                removeChk_otherbtns_ocr(Language)
                                ' Set last, so True is reported only after both the setting write
                                ' and the button call finish without an exception.
                                Check_OCR_langauage = True
                            Else
                                ' Reached for Cancel, closing the form or any other non-OK result.
                                ' False is also the default, but setting it here makes the failure
                                ' outcome explicit.
                                Check_OCR_langauage = False
                                ' Releases tbtnArabic, so the toolbar no longer shows Arabic
                                ' chosen while its data file is still absent.
                                tbtnArabic.Down = False
                                ' The error text keyed A346 appears only after the button has been
                                ' released, so the user sees the toolbar already reset while
                                ' reading it.
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        ' File already present: the setting is written at once with no prompt. For
                        ' example, with ara.traineddata in the OCR folder, a call with "arabic"
                        ' stores Tesseract_Dict("ARABIC") and returns True. From here on the
                        ' property is named with the MelranexBL prefix, which through Imports
                        ' MelranexBL is the same property as the shorter form above.
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("ARABIC"))
                        ' As on the download path, the other buttons are handled only after the
                        ' setting has been saved.
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' BULGARIAN is checked against bul.traineddata. For example, "Bulgarian" becomes
                ' "BULGARIAN"; if bul.traineddata is missing and the user answers Yes but cancels
                ' the download, tbtnBulgarian is released, the A346 error is shown, and False is
                ' returned.
                Case "BULGARIAN"
                    If File.Exists(Application.StartupPath + "\OCR\bul.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' As in every case, a No here returns False without touching tbtnBulgarian
                        ' or showing the A346 message.
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("BULGARIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("BULGARIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnBulgarian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("BULGARIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' CATALAN uses cat.traineddata and the tbtnCatalan button. If the file is present,
                ' a call with "catalan" writes Tesseract_Dict("CATALAN") to the setting and
                ' returns True without any dialog.
                Case "CATALAN"
                    If File.Exists(Application.StartupPath + "\OCR\cat.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("CATALAN")
                            ' ShowDialog is modal, so this method waits here until the download
                            ' form closes. Only DialogResult.OK counts as a successful fetch; the
                            ' file is not checked again afterwards.
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CATALAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnCatalan.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CATALAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' CZECH checks ces.traineddata. The Case key and the file name are separate
                ' literals, so renaming one does not change the other. The failure path clears
                ' tbtnCzech.
                Case "CZECH"
                    If File.Exists(Application.StartupPath + "\OCR\ces.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("CZECH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CZECH"))
                                ' Same order as the other success paths: setting first, then
                                ' removeChk_otherbtns_ocr with the caller's text, such as "Czech"
                                ' rather than "CZECH".
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnCzech.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CZECH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' The key includes a hyphen, so "Chinese-Simplified" matches but "Chinese
                ' Simplified" does not. The file checked is chi_sim.traineddata, and the button
                ' cleared on failure is tbtnChinese_Simp.
                Case "CHINESE-SIMPLIFIED"
                    If File.Exists(Application.StartupPath + "\OCR\chi_sim.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("CHINESE-SIMPLIFIED")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                ' The dictionary lookup uses the hyphenated spelling exactly as
                                ' written in the Case line, so Tesseract_Dict is read with
                                ' "CHINESE-SIMPLIFIED".
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CHINESE-SIMPLIFIED"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnChinese_Simp.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CHINESE-SIMPLIFIED"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' CHINESE-TRADITIONAL pairs with chi_tra.traineddata and tbtnChinese_tra. The two
                ' Chinese cases check different files, so having one installed does not satisfy
                ' the other.
                Case "CHINESE-TRADITIONAL"
                    If File.Exists(Application.StartupPath + "\OCR\chi_tra.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("CHINESE-TRADITIONAL")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CHINESE-TRADITIONAL"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                ' Only tbtnChinese_tra is released here; the simplified-Chinese
                                ' button keeps whatever state it had.
                                tbtnChinese_tra.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CHINESE-TRADITIONAL"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' CROATIAN checks hrv.traineddata. For example, when hrv.traineddata exists, a
                ' call with "croatian" stores Tesseract_Dict("CROATIAN"), calls
                ' removeChk_otherbtns_ocr with "croatian", and returns True.
                Case "CROATIAN"
                    If File.Exists(Application.StartupPath + "\OCR\hrv.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("CROATIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CROATIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                ' tbtnCroatian is cleared before the A346 box opens, so the button
                                ' is already up while the error is on screen.
                                tbtnCroatian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("CROATIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' DANISH checks dan.traineddata only. Select Case matches whole strings, so
                ' "DANISH-FRAKTUR" never lands here; it has its own case below.
                Case "DANISH"
                    If File.Exists(Application.StartupPath + "\OCR\dan.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("DANISH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("DANISH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                ' Only tbtnDanish is cleared; tbtnDanish_Frak belongs to the next
                                ' case and is not changed.
                                tbtnDanish.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("DANISH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' DANISH-FRAKTUR uses dan-frak.traineddata and tbtnDanish_Frak, and its download
                ' form receives the hyphenated key "DANISH-FRAKTUR".
                Case "DANISH-FRAKTUR"
                    If File.Exists(Application.StartupPath + "\OCR\dan-frak.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("DANISH-FRAKTUR")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("DANISH-FRAKTUR"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnDanish_Frak.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        ' Only dan-frak.traineddata is checked for this key, so the setting is
                        ' written without a prompt even when dan.traineddata is absent.
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("DANISH-FRAKTUR"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' DUTCH checks nld.traineddata. For example, with nld.traineddata missing, a Yes
                ' followed by OK from the download form sets the setting to
                ' Tesseract_Dict("DUTCH") and returns True.
                Case "DUTCH"
                    If File.Exists(Application.StartupPath + "\OCR\nld.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("DUTCH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("DUTCH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                ' tbtnDutch is cleared whenever the download form closes with
                                ' anything other than OK, including when the user closes the
                                ' window.
                                tbtnDutch.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("DUTCH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' No language is treated as built in: when eng.traineddata is absent, ENGLISH goes
                ' through the same prompt and can also return False.
                Case "ENGLISH"
                    'eng.traineddata
                    If File.Exists(Application.StartupPath + "\OCR\eng.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("ENGLISH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("ENGLISH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                ' After a failed download, tbtnEnglish is cleared and False is
                                ' returned, exactly as for the other languages.
                                tbtnEnglish.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("ENGLISH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' The bare key FRAKTUR is paired with deu-frak.traineddata and tbtnFraktur, and
                ' its download form receives "FRAKTUR". The Danish and Slovak Fraktur variants
                ' have their own keys, files and buttons.
                Case "FRAKTUR"
                    If File.Exists(Application.StartupPath + "\OCR\deu-frak.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("FRAKTUR")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("FRAKTUR"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnFraktur.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        ' The setting gets the Tesseract_Dict entry for "FRAKTUR"; this is
                        ' independent of the file name checked above.
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("FRAKTUR"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' FRENCH checks fra.traineddata and clears tbtnFrench on failure. For example,
                ' "French" with the file present stores Tesseract_Dict("FRENCH") and returns True.
                Case "FRENCH"
                    If File.Exists(Application.StartupPath + "\OCR\fra.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("FRENCH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("FRENCH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnFrench.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("FRENCH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' GERMAN checks deu.traineddata, a different file from deu-frak.traineddata under
                ' FRAKTUR, so either can be present without the other.
                Case "GERMAN"
                    If File.Exists(Application.StartupPath + "\OCR\deu.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("GERMAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("GERMAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                ' Releases only tbtnGerman; tbtnFraktur is left alone even though
                                ' the two file names share a prefix.
                                tbtnGerman.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("GERMAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' GREEK checks ell.traineddata and releases tbtnGreek when the download does not
                ' return OK.
                Case "GREEK"
                    If File.Exists(Application.StartupPath + "\OCR\ell.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("GREEK")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("GREEK"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnGreek.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("GREEK"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' FINNISH comes after GREEK rather than in alphabetical order. Because every key
                ' is unique, its position has no effect on matching. It uses fin.traineddata and
                ' tbtnFinnish.
                Case "FINNISH"
                    If File.Exists(Application.StartupPath + "\OCR\fin.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("FINNISH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("FINNISH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnFinnish.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("FINNISH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' HEBREW checks heb.traineddata. For example, if the file is missing and the user
                ' answers No, no download form opens, tbtnHebrew stays as it is, and False is
                ' returned.
                Case "HEBREW"
                    If File.Exists(Application.StartupPath + "\OCR\heb.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("HEBREW")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("HEBREW"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnHebrew.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("HEBREW"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' HINDI checks hin.traineddata and clears tbtnHindi on failure.
                Case "HINDI"
                    If File.Exists(Application.StartupPath + "\OCR\hin.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("HINDI")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("HINDI"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnHindi.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("HINDI"))
                        ' If this call throws, the Catch logs the error and the caller gets False,
                        ' although the setting already holds Tesseract_Dict("HINDI").
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' HUNGARIAN checks hun.traineddata. When the file is present, a call with
                ' "HUNGARIAN" or "hungarian" takes the same no-prompt path and returns True.
                Case "HUNGARIAN"
                    If File.Exists(Application.StartupPath + "\OCR\hun.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("HUNGARIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("HUNGARIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnHungarian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("HUNGARIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' INDONESIAN checks ind.traineddata and releases tbtnIndonesian when the download
                ' form does not return OK.
                Case "INDONESIAN"
                    If File.Exists(Application.StartupPath + "\OCR\ind.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("INDONESIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("INDONESIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnIndonesian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("INDONESIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' ITALIAN checks ita.traineddata. For example, a missing file, Yes, and OK from
                ' the download form stores Tesseract_Dict("ITALIAN") and returns True without
                ' checking ita.traineddata again.
                Case "ITALIAN"
                    If File.Exists(Application.StartupPath + "\OCR\ita.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("ITALIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("ITALIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnItalian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("ITALIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' JAPANESE checks jpn.traineddata and clears tbtnJapanese on a failed download.
                Case "JAPANESE"
                    If File.Exists(Application.StartupPath + "\OCR\jpn.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("JAPANESE")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("JAPANESE"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnJapanese.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("JAPANESE"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' KOREAN checks kor.traineddata and clears tbtnKorean on failure; the prompt and
                ' error keys, A338 and A346, are shared by every case.
                Case "KOREAN"
                    If File.Exists(Application.StartupPath + "\OCR\kor.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("KOREAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("KOREAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnKorean.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("KOREAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' LATVIAN checks lav.traineddata and releases tbtnLatvian when the download is not
                ' confirmed with OK.
                Case "LATVIAN"
                    If File.Exists(Application.StartupPath + "\OCR\lav.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("LATVIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("LATVIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnLatvian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("LATVIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' LITHUANIAN checks lit.traineddata and tbtnLithuanian; it is independent of the
                ' LATVIAN case above, and each file is checked separately.
                Case "LITHUANIAN"
                    If File.Exists(Application.StartupPath + "\OCR\lit.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("LITHUANIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("LITHUANIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnLithuanian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("LITHUANIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' NORWEGIAN checks nor.traineddata and clears tbtnNorwegian on failure.
                Case "NORWEGIAN"
                    If File.Exists(Application.StartupPath + "\OCR\nor.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("NORWEGIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("NORWEGIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnNorwegian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("NORWEGIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' POLISH checks pol.traineddata. For example, "polish" with the file present saves
                ' Tesseract_Dict("POLISH") and returns True without a prompt.
                Case "POLISH"
                    If File.Exists(Application.StartupPath + "\OCR\pol.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("POLISH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("POLISH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnPolish.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("POLISH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' PORTUGUESE checks por.traineddata and releases tbtnPortuguese when the download
                ' form returns anything but OK.
                Case "PORTUGUESE"
                    If File.Exists(Application.StartupPath + "\OCR\por.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("PORTUGUESE")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("PORTUGUESE"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnPortuguese.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("PORTUGUESE"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' ROMANIAN checks ron.traineddata and clears tbtnRomanian on failure.
                Case "ROMANIAN"
                    If File.Exists(Application.StartupPath + "\OCR\ron.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("ROMANIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("ROMANIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnRomanian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("ROMANIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' RUSSIAN checks rus.traineddata and clears tbtnRussian when the download is not
                ' confirmed.
                Case "RUSSIAN"
                    If File.Exists(Application.StartupPath + "\OCR\rus.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("RUSSIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("RUSSIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnRussian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("RUSSIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' SLOVAK checks slk.traineddata, but the button cleared on failure is
                ' tbtnSlovak_sta, whose name does not follow the key like the others.
                Case "SLOVAK"
                    If File.Exists(Application.StartupPath + "\OCR\slk.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("SLOVAK")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SLOVAK"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnSlovak_sta.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SLOVAK"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' SLOVAK-FRAKTUR checks slk-frak.traineddata and tbtnSlovak_Frak. Whole-string
                ' matching keeps it apart from the plain SLOVAK case, so each has its own file and
                ' button.
                Case "SLOVAK-FRAKTUR"
                    If File.Exists(Application.StartupPath + "\OCR\slk-frak.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("SLOVAK-FRAKTUR")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SLOVAK-FRAKTUR"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnSlovak_Frak.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SLOVAK-FRAKTUR"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' SLOVENIAN checks slv.traineddata and releases tbtnSlovenian on failure.
                Case "SLOVENIAN"
                    If File.Exists(Application.StartupPath + "\OCR\slv.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("SLOVENIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SLOVENIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnSlovenian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SLOVENIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' SPANISH checks spa.traineddata and clears tbtnSpanish when the download form
                ' does not return OK.
                Case "SPANISH"
                    If File.Exists(Application.StartupPath + "\OCR\spa.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("SPANISH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SPANISH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnSpanish.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SPANISH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' SERBIAN comes after SPANISH, out of alphabetical order; since keys are unique
                ' this does not affect matching. It uses srp.traineddata and tbtnSerbian.
                Case "SERBIAN"
                    If File.Exists(Application.StartupPath + "\OCR\srp.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("SERBIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SERBIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnSerbian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SERBIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' SWEDISH checks swe.traineddata and releases tbtnSwedish on failure.
                Case "SWEDISH"
                    If File.Exists(Application.StartupPath + "\OCR\swe.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("SWEDISH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SWEDISH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnSwedish.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("SWEDISH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' TAGALOG checks tgl.traineddata and clears tbtnTagalog on failure. For example,
                ' "Tagalog" with the file present stores Tesseract_Dict("TAGALOG") and returns
                ' True.
                Case "TAGALOG"
                    If File.Exists(Application.StartupPath + "\OCR\tgl.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("TAGALOG")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("TAGALOG"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnTagalog.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("TAGALOG"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' THAI checks tha.traineddata and releases tbtnThai when the download is not
                ' confirmed.
                Case "THAI"
                    If File.Exists(Application.StartupPath + "\OCR\tha.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("THAI")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("THAI"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnThai.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("THAI"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' TURKISH checks tur.traineddata and clears tbtnTurkish on failure.
                Case "TURKISH"
                    If File.Exists(Application.StartupPath + "\OCR\tur.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("TURKISH")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("TURKISH"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnTurkish.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("TURKISH"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' The key is spelled UKRANIAN, so a caller passing "Ukrainian" does not reach this
                ' case and gets False with nothing changed. The file is ukr.traineddata, the
                ' download form receives "UKRANIAN", and the button cleared here is tbtnUkrainian.
                Case "UKRANIAN"
                    If File.Exists(Application.StartupPath + "\OCR\ukr.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("UKRANIAN")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                ' The dictionary is read with the same UKRANIAN spelling as the
                                ' Case key.
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("UKRANIAN"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnUkrainian.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("UKRANIAN"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
                ' VIETNAMESE is the last case; it checks vie.traineddata and clears tbtnVietnamese
                ' on failure. Any name not matched by now leaves the Select with the result still
                ' False.
                Case "VIETNAMESE"
                    If File.Exists(Application.StartupPath + "\OCR\vie.traineddata") = False Then
                        Dim ans As Integer
                        ans = XtraMessageBox.Show(Me, Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            Dim _frmDownloadOCR As frmDownloadOCR = New frmDownloadOCR("VIETNAMESE")
                            If _frmDownloadOCR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("VIETNAMESE"))
                                removeChk_otherbtns_ocr(Language)
                                Check_OCR_langauage = True
                            Else
                                Check_OCR_langauage = False
                                tbtnVietnamese.Down = False
                                XtraMessageBox.Show(Me, Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language, Tesseract_Dict("VIETNAMESE"))
                        removeChk_otherbtns_ocr(Language)
                        Check_OCR_langauage = True
                    End If
            End Select
        Catch ex As Exception
            ' The full exception text, including its stack trace, is always logged. The caller
            ' cannot tell an exception from a declined download, because both return False.
            WriteLog(ex.ToString)
            ' The exception is shown to the user only while show_error is True; otherwise the
            ' failure is silent apart from the log entry.
            If show_error = True Then
                ' Uses the plain MessageBox with no owner form, unlike the XtraMessageBox calls
                ' above, and shows the full exception text including its stack trace.
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

End Class
