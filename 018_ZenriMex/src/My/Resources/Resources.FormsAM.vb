' Texts and images of the dialogs A to M (frmAbout ... frmMsgForm), read from FormsAM.resx.
Namespace My.Resources

    Partial Module Resources

        Private formsAMResourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property FormsAMResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(formsAMResourceMan, Nothing) Then
                    formsAMResourceMan = New Global.System.Resources.ResourceManager("ZenriMex.FormsAM", GetType(Resources).Assembly)
                End If
                Return formsAMResourceMan
            End Get
        End Property

        Friend ReadOnly Property Alert_Name() As String
            Get
                Return FormsAMResourceManager.GetString("Alert_Name", Culture)
            End Get
        End Property

        Friend ReadOnly Property App_Checkin() As String
            Get
                Return FormsAMResourceManager.GetString("App_Checkin", Culture)
            End Get
        End Property

        Friend ReadOnly Property App_Folders() As String
            Get
                Return FormsAMResourceManager.GetString("App_Folders", Culture)
            End Get
        End Property

        Friend ReadOnly Property App_Page() As String
            Get
                Return FormsAMResourceManager.GetString("App_Page", Culture)
            End Get
        End Property

        Friend ReadOnly Property App_Preparing_Data() As String
            Get
                Return FormsAMResourceManager.GetString("App_Preparing_Data", Culture)
            End Get
        End Property

        Friend ReadOnly Property App_Validate_Data() As String
            Get
                Return FormsAMResourceManager.GetString("App_Validate_Data", Culture)
            End Get
        End Property

        Friend ReadOnly Property Audit_Template() As String
            Get
                Return FormsAMResourceManager.GetString("Audit_Template", Culture)
            End Get
        End Property

        Friend ReadOnly Property AuditRemarks_ShareCreated() As String
            Get
                Return FormsAMResourceManager.GetString("AuditRemarks_ShareCreated", Culture)
            End Get
        End Property

        Friend ReadOnly Property AuditRemarks_ShareEdited() As String
            Get
                Return FormsAMResourceManager.GetString("AuditRemarks_ShareEdited", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_media_selected() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_media_selected", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_media_totalsize() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_media_totalsize", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_media_used() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_media_used", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg1() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg2() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg2", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg3() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg3", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg4() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg4", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg5() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg5", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_BurningAt() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_BurningAt", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_BurningFail() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_BurningFail", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_BurningSuccess() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_BurningSuccess", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_cancelled() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_cancelled", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_Cancelling() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_Cancelling", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_FileBurnt() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_FileBurnt", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_Importing() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_Importing", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_PrepareWrite() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_PrepareWrite", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_verifyFail() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_verifyFail", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_verifying() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_verifying", Culture)
            End Get
        End Property

        Friend ReadOnly Property Burn_msg_verifySuccess() As String
            Get
                Return FormsAMResourceManager.GetString("Burn_msg_verifySuccess", Culture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCaptionSave() As String
            Get
                Return FormsAMResourceManager.GetString("ButtonCaptionSave", Culture)
            End Get
        End Property

        Friend ReadOnly Property Cap_Company() As String
            Get
                Return FormsAMResourceManager.GetString("Cap_Company", Culture)
            End Get
        End Property

        Friend ReadOnly Property Columns_Document() As String
            Get
                Return FormsAMResourceManager.GetString("Columns_Document", Culture)
            End Get
        End Property

        Friend ReadOnly Property Columns_Shown() As String
            Get
                Return FormsAMResourceManager.GetString("Columns_Shown", Culture)
            End Get
        End Property

        Friend ReadOnly Property Create_Profile() As String
            Get
                Return FormsAMResourceManager.GetString("Create_Profile", Culture)
            End Get
        End Property

        Friend ReadOnly Property DC_Style() As String
            Get
                Return FormsAMResourceManager.GetString("DC_Style", Culture)
            End Get
        End Property

        Friend ReadOnly Property DefaultValue() As String
            Get
                Return FormsAMResourceManager.GetString("DefaultValue", Culture)
            End Get
        End Property

        Friend ReadOnly Property Field_inherited() As String
            Get
                Return FormsAMResourceManager.GetString("Field_inherited", Culture)
            End Get
        End Property

        Friend ReadOnly Property Field_Required() As String
            Get
                Return FormsAMResourceManager.GetString("Field_Required", Culture)
            End Get
        End Property

        Friend ReadOnly Property File() As String
            Get
                Return FormsAMResourceManager.GetString("File", Culture)
            End Get
        End Property

        Friend ReadOnly Property File_Template() As String
            Get
                Return FormsAMResourceManager.GetString("File_Template", Culture)
            End Get
        End Property

        Friend ReadOnly Property Files() As String
            Get
                Return FormsAMResourceManager.GetString("Files", Culture)
            End Get
        End Property

        Friend ReadOnly Property Folders() As String
            Get
                Return FormsAMResourceManager.GetString("Folders", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmaddSign_title() As String
            Get
                Return FormsAMResourceManager.GetString("frmaddSign_title", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmaddSign_title2() As String
            Get
                Return FormsAMResourceManager.GetString("frmaddSign_title2", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmCheckIn_grpoptionsText1() As String
            Get
                Return FormsAMResourceManager.GetString("frmCheckIn_grpoptionsText1", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmCheckIn_grpoptionsText2() As String
            Get
                Return FormsAMResourceManager.GetString("frmCheckIn_grpoptionsText2", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmCheckIn_grpoptionsText3() As String
            Get
                Return FormsAMResourceManager.GetString("frmCheckIn_grpoptionsText3", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmCheckIn_grpoptionsText4() As String
            Get
                Return FormsAMResourceManager.GetString("frmCheckIn_grpoptionsText4", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmDownloadOCR_text() As String
            Get
                Return FormsAMResourceManager.GetString("frmDownloadOCR_text", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmIcon_DialogTitle() As String
            Get
                Return FormsAMResourceManager.GetString("frmIcon_DialogTitle", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmIcon_ImageFile() As String
            Get
                Return FormsAMResourceManager.GetString("frmIcon_ImageFile", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmLink_Filename() As String
            Get
                Return FormsAMResourceManager.GetString("frmLink_Filename", Culture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvUsers_Col_EMAIL_Cap() As String
            Get
                Return FormsAMResourceManager.GetString("frmServer_gvUsers_Col_EMAIL_Cap", Culture)
            End Get
        End Property

        Friend ReadOnly Property Grid_Cap_CreatedBy() As String
            Get
                Return FormsAMResourceManager.GetString("Grid_Cap_CreatedBy", Culture)
            End Get
        End Property

        Friend ReadOnly Property Grid_Cap_flagicon() As String
            Get
                Return FormsAMResourceManager.GetString("Grid_Cap_flagicon", Culture)
            End Get
        End Property

        Friend ReadOnly Property Grid_Cap_flagname() As String
            Get
                Return FormsAMResourceManager.GetString("Grid_Cap_flagname", Culture)
            End Get
        End Property

        Friend ReadOnly Property Grid_Cap_Location() As String
            Get
                Return FormsAMResourceManager.GetString("Grid_Cap_Location", Culture)
            End Get
        End Property

        Friend ReadOnly Property highlight_green() As System.Drawing.Bitmap
            Get
                Return CType(FormsAMResourceManager.GetObject("highlight_green", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property highlight_yellow() As System.Drawing.Bitmap
            Get
                Return CType(FormsAMResourceManager.GetObject("highlight_yellow", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Index() As String
            Get
                Return FormsAMResourceManager.GetString("Index", Culture)
            End Get
        End Property

        Friend ReadOnly Property lblAbout_Text1() As String
            Get
                Return FormsAMResourceManager.GetString("lblAbout_Text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property lblAbout_Text2() As String
            Get
                Return FormsAMResourceManager.GetString("lblAbout_Text2", Culture)
            End Get
        End Property

        Friend ReadOnly Property lblAbout_Text3() As String
            Get
                Return FormsAMResourceManager.GetString("lblAbout_Text3", Culture)
            End Get
        End Property

        Friend ReadOnly Property lblAbout_Text4() As String
            Get
                Return FormsAMResourceManager.GetString("lblAbout_Text4", Culture)
            End Get
        End Property

        Friend ReadOnly Property lblAbout_Text5() As String
            Get
                Return FormsAMResourceManager.GetString("lblAbout_Text5", Culture)
            End Get
        End Property

        Friend ReadOnly Property lblAbout_Text6() As String
            Get
                Return FormsAMResourceManager.GetString("lblAbout_Text6", Culture)
            End Get
        End Property

        Friend ReadOnly Property lblAbout_Text7() As String
            Get
                Return FormsAMResourceManager.GetString("lblAbout_Text7", Culture)
            End Get
        End Property

        Friend ReadOnly Property lblAbout_Text8() As String
            Get
                Return FormsAMResourceManager.GetString("lblAbout_Text8", Culture)
            End Get
        End Property

        Friend ReadOnly Property option_Share_Grid_Column2() As String
            Get
                Return FormsAMResourceManager.GetString("option_Share_Grid_Column2", Culture)
            End Get
        End Property

        Friend ReadOnly Property PP1() As String
            Get
                Return FormsAMResourceManager.GetString("PP1", Culture)
            End Get
        End Property

        Friend ReadOnly Property PP2() As String
            Get
                Return FormsAMResourceManager.GetString("PP2", Culture)
            End Get
        End Property

        Friend ReadOnly Property PP5() As String
            Get
                Return FormsAMResourceManager.GetString("PP5", Culture)
            End Get
        End Property

        Friend ReadOnly Property Profile_Template() As String
            Get
                Return FormsAMResourceManager.GetString("Profile_Template", Culture)
            End Get
        End Property

        Friend ReadOnly Property PropertyName() As String
            Get
                Return FormsAMResourceManager.GetString("PropertyName", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scan_PageSkipMsg() As String
            Get
                Return FormsAMResourceManager.GetString("Scan_PageSkipMsg", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_bstDoc_Caption() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_bstDoc_Caption", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnApplyToAll_Text() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnApplyToAll_Text", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnApplyToAll_Text1() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnApplyToAll_Text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnClose_Text() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnClose_Text", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnClose_Text1() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnClose_Text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnOptBatch_Text() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnOptBatch_Text", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnoptBatch_text1() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnoptBatch_text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnScan_text() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnScan_text", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnScan_Text1() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnScan_Text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_btnSimImport_Text1() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_btnSimImport_Text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_Cut() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_Cut", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_blue() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_blue", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_Bright() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_Bright", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_BW() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_BW", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_clr() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_clr", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_contra() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_contra", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtChanges_act_crop() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtChanges_act_crop", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtChanges_act_crop_all() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtChanges_act_crop_all", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_delblnkpg() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_delblnkpg", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_deldoc() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_deldoc", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_delEnd() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_delEnd", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_delpg() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_delpg", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_deskew() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_deskew", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_despeck() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_despeck", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_dilate() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_dilate", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_erase() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_erase", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_erode() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_erode", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_Gamma() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_Gamma", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_gray() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_gray", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_green() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_green", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_highlight() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_highlight", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_mrgnxt() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_mrgnxt", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_MrgPrev() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_MrgPrev", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtChanges_act_negate() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtChanges_act_negate", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_red() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_red", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_rescanIns() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_rescanIns", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_rescanreplace() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_rescanreplace", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_rescanreplacefst() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_rescanreplacefst", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_rmvbrdr() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_rmvbrdr", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_rotateleft() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_rotateleft", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_rotateright() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_rotateright", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_scanmore() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_scanmore", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_dtchanges_act_split() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_dtchanges_act_split", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_ErrMsg() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_ErrMsg", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_form_cap() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_form_cap", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_Paste() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_Paste", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_Quality_Best() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_Quality_Best", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_Quality_Better() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_Quality_Better", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_Quality_Fast() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_Quality_Fast", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_Quality_Good() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_Quality_Good", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_Quality_Normal() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_Quality_Normal", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_RibbonPagePg_Text() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_RibbonPagePg_Text", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_ScanMode_BW() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_ScanMode_BW", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_ScanMode_Color() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_ScanMode_Color", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_ScanMode_Gray() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_ScanMode_Gray", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_strDefFileNm() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_strDefFileNm", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_txtBatAutoName_Text1() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_txtBatAutoName_Text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_txtBatFlSep_Text1() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_txtBatFlSep_Text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_txtBatFlSep_Text2() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_txtBatFlSep_Text2", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_txtBatFlSep_Text3() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_txtBatFlSep_Text3", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_txtBatFlSep_Text4() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_txtBatFlSep_Text4", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_txtBatFlSep_Text5() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_txtBatFlSep_Text5", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scanner_txtSimFlNm_Text1() As String
            Get
                Return FormsAMResourceManager.GetString("Scanner_txtSimFlNm_Text1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Section_Cap_color() As String
            Get
                Return FormsAMResourceManager.GetString("Section_Cap_color", Culture)
            End Get
        End Property

        Friend ReadOnly Property Section_Cap_Desc() As String
            Get
                Return FormsAMResourceManager.GetString("Section_Cap_Desc", Culture)
            End Get
        End Property

        Friend ReadOnly Property Security_Template() As String
            Get
                Return FormsAMResourceManager.GetString("Security_Template", Culture)
            End Get
        End Property

        Friend ReadOnly Property strPrivate() As String
            Get
                Return FormsAMResourceManager.GetString("strPrivate", Culture)
            End Get
        End Property

        Friend ReadOnly Property Thumbnail_Hint() As String
            Get
                Return FormsAMResourceManager.GetString("Thumbnail_Hint", Culture)
            End Get
        End Property

        Friend ReadOnly Property Type() As String
            Get
                Return FormsAMResourceManager.GetString("Type", Culture)
            End Get
        End Property

    End Module

End Namespace
