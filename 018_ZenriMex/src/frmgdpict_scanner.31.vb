' Turns a requested OCR language into a Tesseract language setting for the scanner form. A
' language is accepted only once its .traineddata file is in the OCR folder under the
' application's startup path. When the file is missing, the user gets a Yes/No box, and only Yes
' opens the download form. Every accepted path stores the Tesseract_Dict value in the OCRLang
' field, then calls removeChk_otherbtns_ocr, in that order, and returns True. Unknown labels, a No
' answer, a download form that does not return OK, and caught exceptions all end with False. Only
' the download-form failure also releases that language's toolbar button and shows an error box.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the language's data file was already present, or when the download
    ''' form closed with OK; in both cases OCRLang has been set. On every other path the return
    ''' variable is never set to True, so it keeps its default of False. Those paths are: the user
    ''' answers No, the download form ends with anything but OK, the label matches no Case, or an
    ''' exception is caught. Language has no declared type, so it arrives as Object and only its
    ''' ToString text is matched.
    ''' </summary>
    Private Function Check_OCR_langauage(ByVal Language) As Boolean
        ' The whole lookup runs inside one Try. A failure anywhere below is logged and turned into
        ' a False result instead of reaching the caller. That covers a Nothing argument, a
        ' Tesseract_Dict lookup, the download form or a message box.
        Try
            ' Upper-casing with Cl_En makes the match case-insensitive: "arabic", "Arabic" and
            ' "ARABIC" all reach the first Case. There is no Case Else, so a label with a stray
            ' space or a different spelling matches nothing and returns False with no message. A
            ' Nothing argument fails on ToString and goes to the Catch.
            Select Case Language.ToString.ToUpper(Cl_En)
                ' Worked path for "arabic": the label becomes ARABIC and ara.traineddata is looked
                ' for. If it is present, OCRLang takes Tesseract_Dict("ARABIC") and True is
                ' returned with no dialog shown. Every later Case has the same three outcomes:
                ' file present, file missing but downloaded, and file missing and not downloaded.
                Case "ARABIC"
                    ' The path is anchored to Application.StartupPath, so the check does not
                    ' depend on the current working directory. With a startup folder of C:\App,
                    ' the file tested is C:\App\OCR\ara.traineddata. Only existence is tested, not
                    ' size or content.
                    If File.Exists(Application.StartupPath & "\OCR\ara.traineddata") = False Then
                        ' The Yes/No box built from message key A338 blocks until answered, and
                        ' only Yes continues. Answering No skips the inner block and drops out of
                        ' the Select with the default False. No error box is shown, and
                        ' popbtnOCRArabic keeps whatever state it had.
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            ' The download form learns which language to fetch through its
                            ' constructor argument, here the same text as the Case label.
                            Dim frmDn_OCR As New frmDownloadOCR("ARABIC")
                            ' ShowDialog runs the download form modally, so this method waits
                            ' until it closes. The result is copied into Download_OCR before the
                            ' Dispose on the next line, so it can still be tested after the form
                            ' is released.
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            ' Only DialogResult.OK counts as success; Cancel, Abort or closing the
                            ' window all take the Else branch. The file is not checked again after
                            ' OK, so success rests on the form's result alone.
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                ' OCRLang is a class-level field, so the chosen language outlives
                                ' this call. It is assigned before removeChk_otherbtns_ocr runs,
                                ' so that method sees the new value if it reads the field.
                                OCRLang = Tesseract_Dict("ARABIC")
                                ' The original Language argument is passed on, not its upper-cased
                                ' form, so removeChk_otherbtns_ocr gets whatever casing the caller
                                ' used.
                                removeChk_otherbtns_ocr(Language)
                                ' Returning from inside the Try leaves the method at once; no
                                ' later Case and no Catch code runs.
                                Return True
                            Else
                                ' Assigning to the function name sets the result without leaving
                                ' the method, so the two lines below still run. Execution then
                                ' drops past End Select and End Try, and the caller gets False.
                                Check_OCR_langauage = False
                                ' Releasing the Arabic button keeps its state in step with the
                                ' False result. It happens before the error box, so the button
                                ' already shows as released while the message is up.
                                popbtnOCRArabic.Down = False
                                ' This error box, from message key A346, is shown only when the
                                ' download form did not return OK. A No answer to the first box
                                ' never reaches it.
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        ' Fast path when ara.traineddata already exists: no dialog appears. The
                        ' same two steps as after a successful download run, setting OCRLang and
                        ' then calling removeChk_otherbtns_ocr.
                        OCRLang = Tesseract_Dict("ARABIC")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Same flow as Arabic, with bul.traineddata as the required file and
                ' Tesseract_Dict("BULGARIAN") as the stored value. Example: "Bulgarian"
                ' upper-cases to BULGARIAN; if bul.traineddata is present, the method returns True
                ' from the fast path without any prompt.
                Case "BULGARIAN"
                    If File.Exists(Application.StartupPath & "\OCR\bul.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("BULGARIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("BULGARIAN")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                ' popbtnOCRBulgarian is the only control this method changes on
                                ' failure; the other language buttons keep their current state.
                                popbtnOCRBulgarian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("BULGARIAN")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Catalan needs cat.traineddata. Trace: the file is missing and the user answers
                ' No, so neither the download form nor the error box appears. The result is False
                ' and popbtnOCRCatalan keeps its current state.
                Case "CATALAN"
                    If File.Exists(Application.StartupPath & "\OCR\cat.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("CATALAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("CATALAN")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                ' The Catalan button is released only on this path, where the user
                                ' chose Yes but the download form did not return OK.
                                popbtnOCRCatalan.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("CATALAN")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Czech needs ces.traineddata, whose name is not a prefix of the label. The Case
                ' label, the file name and the Tesseract_Dict key are separate literals, so
                ' changing one leaves the others as they are.
                Case "CZECH"
                    If File.Exists(Application.StartupPath & "\OCR\ces.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("CZECH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("CZECH")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                ' A failed Czech download releases popbtnOCRCzech and shows the
                                ' A346 box, then falls through to the end, returning False.
                                popbtnOCRCzech.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("CZECH")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' The label is hyphenated and the file name chi_sim.traineddata uses an
                ' underscore. A caller passing "Chinese Simplified" with a space gets a string no
                ' Case matches, so the result is False. A failed download releases
                ' popbtnOCRChinese_Sim.
                Case "CHINESE-SIMPLIFIED"
                    If File.Exists(Application.StartupPath & "\OCR\chi_sim.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("CHINESE-SIMPLIFIED")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("CHINESE-SIMPLIFIED")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRChinese_Sim.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("CHINESE-SIMPLIFIED")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Traditional Chinese needs chi_tra.traineddata and releases popbtnOCRChinese_Tra
                ' on a failed download. The two Chinese labels differ after the hyphen, and each
                ' Case label appears once, so their order does not affect which branch runs.
                Case "CHINESE-TRADITIONAL"
                    If File.Exists(Application.StartupPath & "\OCR\chi_tra.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("CHINESE-TRADITIONAL")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("CHINESE-TRADITIONAL")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRChinese_Tra.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("CHINESE-TRADITIONAL")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Croatian needs hrv.traineddata. Trace: the file is missing, the user answers Yes
                ' and the download form returns OK. OCRLang becomes Tesseract_Dict("CROATIAN"),
                ' removeChk_otherbtns_ocr runs, and True is returned without checking
                ' hrv.traineddata again.
                Case "CROATIAN"
                    If File.Exists(Application.StartupPath & "\OCR\hrv.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("CROATIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("CROATIAN")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRCroatian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("CROATIAN")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Plain Danish needs dan.traineddata and uses popbtnOCRDanish_Stan. Select Case
                ' compares whole strings, so DANISH never matches a DANISH-FRAKTUR argument; each
                ' label reaches only its own file.
                Case "DANISH"
                    If File.Exists(Application.StartupPath & "\OCR\dan.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("DANISH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("DANISH")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRDanish_Stan.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("DANISH")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Danish Fraktur needs dan-frak.traineddata, with a hyphen in the file name. It
                ' stores Tesseract_Dict("DANISH-FRAKTUR"), separate from plain Danish. Having
                ' dan.traineddata does not satisfy this check, and a failed download releases
                ' popbtnOCRDanish_Frak.
                Case "DANISH-FRAKTUR"
                    If File.Exists(Application.StartupPath & "\OCR\dan-frak.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("DANISH-FRAKTUR")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("DANISH-FRAKTUR")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRDanish_Frak.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("DANISH-FRAKTUR")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Dutch needs nld.traineddata. Trace: the file is missing, the user answers Yes
                ' and then cancels the download form. The result is False, popbtnOCRDutch is
                ' released and the A346 error box appears.
                Case "DUTCH"
                    If File.Exists(Application.StartupPath & "\OCR\nld.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("DUTCH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("DUTCH")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRDutch.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("DUTCH")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' English gets no special treatment: if eng.traineddata is missing, the user goes
                ' through the same prompt and download form as for any other language, and a
                ' refusal returns False.
                Case "ENGLISH"
                    If File.Exists(Application.StartupPath & "\OCR\eng.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("ENGLISH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                ' This case and many after it call ToString on the Tesseract_Dict
                                ' value before storing it, so OCRLang is assigned a String. Cases
                                ' without ToString rely on Visual Basic's implicit conversion to
                                ' OCRLang's declared type.
                                OCRLang = Tesseract_Dict("ENGLISH").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCREnglish.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("ENGLISH").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' The label FRAKTUR, with no language prefix, checks deu-frak.traineddata and
                ' passes "FRAKTUR" to the download form. A failed download releases
                ' popbtnOCRFranktur.
                Case "FRAKTUR"
                    If File.Exists(Application.StartupPath & "\OCR\deu-frak.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("FRAKTUR")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("FRAKTUR").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRFranktur.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("FRAKTUR").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' French needs fra.traineddata. Trace for "french" with the file present: the
                ' label becomes FRENCH, OCRLang becomes the String form of
                ' Tesseract_Dict("FRENCH"), removeChk_otherbtns_ocr gets "french" as passed, and
                ' True is returned.
                Case "FRENCH"
                    If File.Exists(Application.StartupPath & "\OCR\fra.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("FRENCH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("FRENCH").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                ' Only popbtnOCRFrench is released on a failed French download.
                                popbtnOCRFrench.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("FRENCH").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' German needs deu.traineddata, a different file from the deu-frak.traineddata
                ' checked under FRAKTUR; having one does not satisfy the other.
                Case "GERMAN"
                    If File.Exists(Application.StartupPath & "\OCR\deu.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("GERMAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("GERMAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRGerman.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("GERMAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Greek needs ell.traineddata. Like the cases from Arabic to Dutch, it stores the
                ' Tesseract_Dict value without an explicit ToString.
                Case "GREEK"
                    If File.Exists(Application.StartupPath & "\OCR\ell.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("GREEK")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("GREEK")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRGreek.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("GREEK")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Finnish needs fin.traineddata. It sits after GREEK rather than in alphabetical
                ' order, which does not change matching because each label is compared exactly.
                Case "FINNISH"
                    If File.Exists(Application.StartupPath & "\OCR\fin.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("FINNISH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("FINNISH")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                ' A failed Finnish download releases popbtnOCRFinnish before the
                                ' A346 box is shown.
                                popbtnOCRFinnish.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("FINNISH")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Hebrew needs heb.traineddata. Trace: the file is missing and the user answers
                ' No, so the method returns False with no download attempt, no error box and
                ' popbtnOCRHebrew unchanged.
                Case "HEBREW"
                    If File.Exists(Application.StartupPath & "\OCR\heb.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("HEBREW")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("HEBREW")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRHebrew.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("HEBREW")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Hindi needs hin.traineddata and stores Tesseract_Dict("HINDI") on both success
                ' paths. A failed download releases popbtnOCRHindi.
                Case "HINDI"
                    If File.Exists(Application.StartupPath & "\OCR\hin.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("HINDI")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("HINDI")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRHindi.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("HINDI")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Hungarian needs hun.traineddata. Trace: the file is missing, the user answers
                ' Yes and then closes the download form without OK. The result is False,
                ' popbtnOCRHungarian is released and the A346 box appears.
                Case "HUNGARIAN"
                    If File.Exists(Application.StartupPath & "\OCR\hun.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("HUNGARIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("HUNGARIAN")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRHungarian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("HUNGARIAN")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Indonesian needs ind.traineddata. The download form is created, shown and
                ' disposed within these three lines, so no instance outlives the call whatever its
                ' result.
                Case "INDONESIAN"
                    If File.Exists(Application.StartupPath & "\OCR\ind.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("INDONESIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("INDONESIAN")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRIndonesian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("INDONESIAN")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Italian needs ita.traineddata and, like English, stores the String form of
                ' Tesseract_Dict("ITALIAN"). A failed download releases popbtnOCRItalian.
                Case "ITALIAN"
                    If File.Exists(Application.StartupPath & "\OCR\ita.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("ITALIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("ITALIAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRItalian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("ITALIAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Japanese needs jpn.traineddata and stores its Tesseract_Dict value without
                ' ToString. A failed download releases popbtnOCRJapanese.
                Case "JAPANESE"
                    If File.Exists(Application.StartupPath & "\OCR\jpn.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("JAPANESE")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("JAPANESE")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRJapanese.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("JAPANESE")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Korean needs kor.traineddata. If the file is present, no dialog is shown and
                ' OCRLang becomes the String form of Tesseract_Dict("KOREAN") before True is
                ' returned.
                Case "KOREAN"
                    If File.Exists(Application.StartupPath & "\OCR\kor.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("KOREAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("KOREAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRKorean.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("KOREAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Latvian needs lav.traineddata. A failed download releases popbtnOCRLatvian, and
                ' the other Baltic case below has its own file and button.
                Case "LATVIAN"
                    If File.Exists(Application.StartupPath & "\OCR\lav.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("LATVIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("LATVIAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRLatvian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("LATVIAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Lithuanian needs lit.traineddata. A success stores Tesseract_Dict("LITHUANIAN")
                ' as a String and passes the caller's original text to removeChk_otherbtns_ocr.
                Case "LITHUANIAN"
                    If File.Exists(Application.StartupPath & "\OCR\lit.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("LITHUANIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("LITHUANIAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRLithuanian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("LITHUANIAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Norwegian needs nor.traineddata. Trace: the file is missing, the user answers
                ' Yes and the form returns OK, so the method returns True even though
                ' nor.traineddata is not tested again.
                Case "NORWEGIAN"
                    If File.Exists(Application.StartupPath & "\OCR\nor.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("NORWEGIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("NORWEGIAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRNorwegian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("NORWEGIAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Polish needs pol.traineddata. A failed download releases popbtnOCRPolish and
                ' shows the A346 box, and the method returns False.
                Case "POLISH"
                    If File.Exists(Application.StartupPath & "\OCR\pol.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("POLISH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("POLISH").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRPolish.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("POLISH").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Portuguese needs por.traineddata and stores the String form of
                ' Tesseract_Dict("PORTUGUESE") on success.
                Case "PORTUGUESE"
                    If File.Exists(Application.StartupPath & "\OCR\por.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("PORTUGUESE")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("PORTUGUESE").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRPortuguese.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("PORTUGUESE").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Romanian needs ron.traineddata, stores its value without ToString, and releases
                ' popbtnOCRRomaian on a failed download.
                Case "ROMANIAN"
                    If File.Exists(Application.StartupPath & "\OCR\ron.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("ROMANIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("ROMANIAN")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRRomaian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("ROMANIAN")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Russian needs rus.traineddata. If the file is present, OCRLang is set and True
                ' is returned with no dialog.
                Case "RUSSIAN"
                    If File.Exists(Application.StartupPath & "\OCR\rus.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("RUSSIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("RUSSIAN")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRRussian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("RUSSIAN")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Plain Slovak needs slk.traineddata and uses popbtnOCRSlovak_Stan. Whole-string
                ' matching keeps it apart from SLOVAK-FRAKTUR below.
                Case "SLOVAK"
                    If File.Exists(Application.StartupPath & "\OCR\slk.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("SLOVAK")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("SLOVAK")
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRSlovak_Stan.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("SLOVAK")
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Slovak Fraktur needs slk-frak.traineddata, separate from slk.traineddata. A
                ' failed download releases popbtnOCRSlovak_Frak, not the plain Slovak button.
                Case "SLOVAK-FRAKTUR"
                    If File.Exists(Application.StartupPath & "\OCR\slk-frak.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("SLOVAK-FRAKTUR")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("SLOVAK-FRAKTUR").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRSlovak_Frak.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("SLOVAK-FRAKTUR").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Slovenian needs slv.traineddata. Its label differs from SLOVAK after the first
                ' four letters, and exact matching keeps the two apart.
                Case "SLOVENIAN"
                    If File.Exists(Application.StartupPath & "\OCR\slv.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("SLOVENIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("SLOVENIAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRSlovenian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("SLOVENIAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Spanish needs spa.traineddata. Trace for "SPANISH" with the file missing and the
                ' user answering No: False, no error box, and popbtnOCRSpanish unchanged.
                Case "SPANISH"
                    If File.Exists(Application.StartupPath & "\OCR\spa.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("SPANISH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("SPANISH").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRSpanish.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("SPANISH").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Serbian needs srp.traineddata and stores the String form of
                ' Tesseract_Dict("SERBIAN"). A failed download releases popbtnOCRSerbian.
                Case "SERBIAN"
                    If File.Exists(Application.StartupPath & "\OCR\srp.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("SERBIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("SERBIAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRSerbian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("SERBIAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Swedish needs swe.traineddata. On both success paths, OCRLang is set before
                ' removeChk_otherbtns_ocr is called.
                Case "SWEDISH"
                    If File.Exists(Application.StartupPath & "\OCR\swe.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("SWEDISH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("SWEDISH").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRSwedish.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("SWEDISH").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Tagalog needs tgl.traineddata. A failed download releases popbtnOCRTagalog and
                ' then falls through to the end, returning False.
                Case "TAGALOG"
                    If File.Exists(Application.StartupPath & "\OCR\tgl.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("TAGALOG")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("TAGALOG").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRTagalog.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("TAGALOG").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Thai needs tha.traineddata. If the file is present, the method returns True at
                ' once with the String form of Tesseract_Dict("THAI") stored.
                Case "THAI"
                    If File.Exists(Application.StartupPath & "\OCR\tha.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("THAI")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("THAI").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRThai.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("THAI").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Turkish needs tur.traineddata. Unlike the other cases, its failed-download reset
                ' targets a button named tbtnTurkish rather than one with the popbtnOCR prefix.
                Case "TURKISH"
                    If File.Exists(Application.StartupPath & "\OCR\tur.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("TURKISH")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("TURKISH").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                tbtnTurkish.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("TURKISH").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' This label is spelled UKRANIAN, so a caller must pass that spelling in any
                ' casing; "Ukrainian" matches no Case and returns False. The file checked is
                ' ukr.traineddata, and a failed download releases popbtnOCRUkrainian.
                Case "UKRANIAN"
                    If File.Exists(Application.StartupPath & "\OCR\ukr.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            Dim frmDn_OCR As New frmDownloadOCR("UKRANIAN")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("UKRANIAN").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRUkrainian.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("UKRANIAN").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
                ' Vietnamese needs vie.traineddata, and the Case and the Tesseract_Dict key both
                ' use the upper-case label.
                Case "VIETNAMESE"
                    If File.Exists(Application.StartupPath & "\OCR\vie.traineddata") = False Then
                        Dim ss As DialogResult = XtraMessageBox.Show(Message("A338"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ss = Windows.Forms.DialogResult.Yes Then
                            ' Here the download form receives "Vietnamese" in mixed case, unlike
                            ' the upper-case labels the other cases pass.
                            Dim frmDn_OCR As New frmDownloadOCR("Vietnamese")
                            Dim Download_OCR As DialogResult = frmDn_OCR.ShowDialog()
                            frmDn_OCR.Dispose()
                            If Download_OCR = Windows.Forms.DialogResult.OK Then
                                OCRLang = Tesseract_Dict("VIETNAMESE").ToString
                                removeChk_otherbtns_ocr(Language)
                                Return True
                            Else
                                Check_OCR_langauage = False
                                popbtnOCRVietnamese.Down = False
                                XtraMessageBox.Show(Message("A346"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        OCRLang = Tesseract_Dict("VIETNAMESE").ToString
                        removeChk_otherbtns_ocr(Language)
                        Return True
                    End If
            End Select
        Catch ex As Exception
            ' ex.ToString includes the exception type, message and stack trace, so the log keeps
            ' the full failure. Afterwards the method ends and returns its default False.
            WriteLog(ex.ToString)
            ' show_error decides whether the user also sees the raw exception text. This uses the
            ' standard MessageBox rather than XtraMessageBox, and the False result is the same
            ' either way.
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function


End Class
