Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The client's resources (My/Resources/Resources.resx): texts, and pictures and fonts kept as blank placeholders.</summary>
    Partial Friend Module Resources
        Friend ReadOnly Property clsFile_Privileges() As String
            Get
                Return ResourceManager.GetString("clsFile_Privileges", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_FLNoMove() As String
            Get
                Return ResourceManager.GetString("clsFile_FLNoMove", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DawningofaNewDay() As Byte()
            Get
                Return CType(ResourceManager.GetObject("DawningofaNewDay", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property always_forever() As Byte()
            Get
                Return CType(ResourceManager.GetObject("always_forever", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property daniel() As Byte()
            Get
                Return CType(ResourceManager.GetObject("daniel", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property dark_roast() As Byte()
            Get
                Return CType(ResourceManager.GetObject("dark_roast", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property Jennifer_Lynne() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Jennifer_Lynne", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property Jey() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Jey", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property McKenna() As Byte()
            Get
                Return CType(ResourceManager.GetObject("McKenna", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property PWSignaturetwo() As Byte()
            Get
                Return CType(ResourceManager.GetObject("PWSignaturetwo", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property Simply_Glamorous() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Simply_Glamorous", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property Sweetly_Broken() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Sweetly_Broken", resourceCulture), Byte())
            End Get
        End Property
        Friend ReadOnly Property App_SeachTabText() As String
            Get
                Return ResourceManager.GetString("App_SeachTabText", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Any() As String
            Get
                Return ResourceManager.GetString("Search_Any", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property editProfile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("editProfile", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Profile_Hint() As String
            Get
                Return ResourceManager.GetString("Profile_Hint", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileMenu_NewCabinet() As String
            Get
                Return ResourceManager.GetString("FileMenu_NewCabinet", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileMenu_NewFolder() As String
            Get
                Return ResourceManager.GetString("FileMenu_NewFolder", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_Priority_High2Normal() As String
            Get
                Return ResourceManager.GetString("TaskEvent_Priority_High2Normal", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Mod_by() As String
            Get
                Return ResourceManager.GetString("Mod_by", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_Priority_Normal2High() As String
            Get
                Return ResourceManager.GetString("TaskEvent_Priority_Normal2High", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_MarkDoneBy() As String
            Get
                Return ResourceManager.GetString("TaskEvent_MarkDoneBy", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_MarkPendingBy() As String
            Get
                Return ResourceManager.GetString("TaskEvent_MarkPendingBy", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OwnershipOverride() As String
            Get
                Return ResourceManager.GetString("OwnershipOverride", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_DocProfile() As String
            Get
                Return ResourceManager.GetString("PDFEditor_DocProfile", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_Right_Profile_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Profile_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_DocDesc() As String
            Get
                Return ResourceManager.GetString("PDFEditor_DocDesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_Right_Discription_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Discription_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_WFCap_DocNote() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_DocNote", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_Right_Note_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Note_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Thumbnail_Text() As String
            Get
                Return ResourceManager.GetString("Thumbnail_Text", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_Right_Thumb_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Thumb_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_Signatures() As String
            Get
                Return ResourceManager.GetString("Viewer_Signatures", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_Right_Sign_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Sign_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_SaveCopyToMelranex() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveCopyToMelranex", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_SaveCopyToMelranex_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveCopyToMelranex_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_SaveCopyToLocalComputer() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveCopyToLocalComputer", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_SaveCopyToLocalComputer_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveCopyToLocalComputer_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFviewer_SaveAs() As String
            Get
                Return ResourceManager.GetString("PDFviewer_SaveAs", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_SaveAs_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveAs_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_RightPanel() As String
            Get
                Return ResourceManager.GetString("Viewer_RightPanel", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_RightPanel_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_RightPanel_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_EditDV() As String
            Get
                Return ResourceManager.GetString("Viewer_EditDV", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Viewer_EditDV_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_EditDV_Tip", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property AuditRemarks_Export() As String
            Get
                Return ResourceManager.GetString("AuditRemarks_Export", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ExportFromClient() As String
            Get
                Return ResourceManager.GetString("ExportFromClient", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property SAVE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SAVE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property File_Name() As String
            Get
                Return ResourceManager.GetString("File_Name", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property AuditRemarks_FromTo() As String
            Get
                Return ResourceManager.GetString("AuditRemarks_FromTo", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property frmPDFViewerTitle() As String
            Get
                Return ResourceManager.GetString("frmPDFViewerTitle", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Today() As String
            Get
                Return ResourceManager.GetString("Search_Today", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Tomorrow() As String
            Get
                Return ResourceManager.GetString("Search_Tomorrow", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Yesterday() As String
            Get
                Return ResourceManager.GetString("Search_Yesterday", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Thisweek() As String
            Get
                Return ResourceManager.GetString("Search_Thisweek", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Lastweek() As String
            Get
                Return ResourceManager.GetString("Search_Lastweek", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Nextweek() As String
            Get
                Return ResourceManager.GetString("Search_Nextweek", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Thismonth() As String
            Get
                Return ResourceManager.GetString("Search_Thismonth", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Nextmonth() As String
            Get
                Return ResourceManager.GetString("Search_Nextmonth", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Lastmonth() As String
            Get
                Return ResourceManager.GetString("Search_Lastmonth", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Thisyear() As String
            Get
                Return ResourceManager.GetString("Search_Thisyear", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Nextyear() As String
            Get
                Return ResourceManager.GetString("Search_Nextyear", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Lastyear() As String
            Get
                Return ResourceManager.GetString("Search_Lastyear", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property strEmpty() As String
            Get
                Return ResourceManager.GetString("strEmpty", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property icon_cross() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon_cross", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property App_Total_Objects() As String
            Get
                Return ResourceManager.GetString("App_Total_Objects", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property NoPreview() As String
            Get
                Return ResourceManager.GetString("NoPreview", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_NoServer() As String
            Get
                Return ResourceManager.GetString("Login_NoServer", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_NoDatabase() As String
            Get
                Return ResourceManager.GetString("Login_NoDatabase", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property app_checkin1() As String
            Get
                Return ResourceManager.GetString("app_checkin1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property pdfeditor_SavebuttonCap() As String
            Get
                Return ResourceManager.GetString("pdfeditor_SavebuttonCap", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property frmAudit_Events_Items22() As String
            Get
                Return ResourceManager.GetString("frmAudit_Events_Items22", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Editor_SaveCopyToMelranex_Title() As String
            Get
                Return ResourceManager.GetString("Editor_SaveCopyToMelranex_Title", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_Melranex_copying() As String
            Get
                Return ResourceManager.GetString("App_Melranex_copying", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_Melranex_moving() As String
            Get
                Return ResourceManager.GetString("App_Melranex_moving", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_Melranex_deleting() As String
            Get
                Return ResourceManager.GetString("App_Melranex_deleting", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Err_ConnectionForciblyClosed() As String
            Get
                Return ResourceManager.GetString("Err_ConnectionForciblyClosed", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Err_ConnectionAborted() As String
            Get
                Return ResourceManager.GetString("Err_ConnectionAborted", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Options_ProtocolRegistered() As String
            Get
                Return ResourceManager.GetString("Options_ProtocolRegistered", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Windows_EntireNetwork() As String
            Get
                Return ResourceManager.GetString("Windows_EntireNetwork", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Windows_MWN() As String
            Get
                Return ResourceManager.GetString("Windows_MWN", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_BuildingFileList_Data() As String
            Get
                Return ResourceManager.GetString("App_BuildingFileList_Data", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ExportFromCDBurning() As String
            Get
                Return ResourceManager.GetString("ExportFromCDBurning", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ExportFromDefaultEmailClient() As String
            Get
                Return ResourceManager.GetString("ExportFromDefaultEmailClient", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ExportFromLC() As String
            Get
                Return ResourceManager.GetString("ExportFromLC", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ExportFromQuickMail() As String
            Get
                Return ResourceManager.GetString("ExportFromQuickMail", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Exporting_files() As String
            Get
                Return ResourceManager.GetString("Exporting_files", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Importing_files() As String
            Get
                Return ResourceManager.GetString("Importing_files", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_FDNotExist() As String
            Get
                Return ResourceManager.GetString("clsFile_FDNotExist", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_FDNoMove() As String
            Get
                Return ResourceManager.GetString("clsFile_FDNoMove", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_FDNoOverrite() As String
            Get
                Return ResourceManager.GetString("clsFile_FDNoOverrite", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_FLNoOverrite() As String
            Get
                Return ResourceManager.GetString("clsFile_FLNoOverrite", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_FLUnderRetention() As String
            Get
                Return ResourceManager.GetString("clsFile_FLUnderRetention", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_DuplicateLink() As String
            Get
                Return ResourceManager.GetString("clsFile_DuplicateLink", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_FLCheckedOut() As String
            Get
                Return ResourceManager.GetString("clsFile_FLCheckedOut", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_FName() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_FName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_FDesc() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_FDesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_DisplaySize() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_DisplaySize", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_CreatedDt() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_CreatedDt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_ModifiedDt() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_ModifiedDt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_AccessedDt() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_AccessedDt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_Version() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Version", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_OutBy() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_OutBy", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_Owner() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Owner", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_Location() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Location", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_PageCount() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_PageCount", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_DocID() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_DocID", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_DocID_custom() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_DocID_custom", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_DocStatus() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_DocStatus", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Section() As String
            Get
                Return ResourceManager.GetString("Section", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_Path() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Path", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Details_Text() As String
            Get
                Return ResourceManager.GetString("Details_Text", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Details_Hint() As String
            Get
                Return ResourceManager.GetString("Details_Hint", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Section_All() As String
            Get
                Return ResourceManager.GetString("clsGrid_Section_All", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property SeriesID() As String
            Get
                Return ResourceManager.GetString("SeriesID", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property SeriesName() As String
            Get
                Return ResourceManager.GetString("SeriesName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_Flag() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Flag", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_EventTime() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_EventTime", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_Event() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Event", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_Remarks() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Remarks", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Alert_Cap_Type() As String
            Get
                Return ResourceManager.GetString("Alert_Cap_Type", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Alert_Cap_Day() As String
            Get
                Return ResourceManager.GetString("Alert_Cap_Day", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Alert_Cap_Time() As String
            Get
                Return ResourceManager.GetString("Alert_Cap_Time", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_Cap_Access() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Access", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property prevGrey() As String
            Get
                Return ResourceManager.GetString("prevGrey", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Page_cap() As String
            Get
                Return ResourceManager.GetString("Page_cap", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_DVRootNodeWorkflow1() As String
            Get
                Return ResourceManager.GetString("clsTree_DVRootNodeWorkflow1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWWFDesc1() As String
            Get
                Return ResourceManager.GetString("MWWFDesc1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_DVRootNodeWorkflow3() As String
            Get
                Return ResourceManager.GetString("clsTree_DVRootNodeWorkflow3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWWFDesc3() As String
            Get
                Return ResourceManager.GetString("MWWFDesc3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_DVRootNodeWorkflow4() As String
            Get
                Return ResourceManager.GetString("clsTree_DVRootNodeWorkflow4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWWFDesc4() As String
            Get
                Return ResourceManager.GetString("MWWFDesc4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property frmNewTask_Favorites() As String
            Get
                Return ResourceManager.GetString("frmNewTask_Favorites", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Clstree_PublicShare() As String
            Get
                Return ResourceManager.GetString("Clstree_PublicShare", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWPSDESC() As String
            Get
                Return ResourceManager.GetString("MWPSDESC", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property txtCalendar() As String
            Get
                Return ResourceManager.GetString("txtCalendar", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CALDESC() As String
            Get
                Return ResourceManager.GetString("CALDESC", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_DVRootNode4() As String
            Get
                Return ResourceManager.GetString("clsTree_DVRootNode4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWRADesc() As String
            Get
                Return ResourceManager.GetString("MWRADesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_DVRootNode1() As String
            Get
                Return ResourceManager.GetString("clsTree_DVRootNode1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWCODesc() As String
            Get
                Return ResourceManager.GetString("MWCODesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_DVRootNode5() As String
            Get
                Return ResourceManager.GetString("clsTree_DVRootNode5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWRACDesc() As String
            Get
                Return ResourceManager.GetString("MWRACDesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_DVRootNode7() As String
            Get
                Return ResourceManager.GetString("clsTree_DVRootNode7", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWRANDesc() As String
            Get
                Return ResourceManager.GetString("MWRANDesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_DVRootNode6() As String
            Get
                Return ResourceManager.GetString("clsTree_DVRootNode6", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MWRAADesc() As String
            Get
                Return ResourceManager.GetString("MWRAADesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Windows_ComputerNearMe() As String
            Get
                Return ResourceManager.GetString("Windows_ComputerNearMe", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property nextGrey() As String
            Get
                Return ResourceManager.GetString("nextGrey", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_Total_ObjSelected() As String
            Get
                Return ResourceManager.GetString("App_Total_ObjSelected", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_Documents() As String
            Get
                Return ResourceManager.GetString("clsTree_Documents", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_Workflow() As String
            Get
                Return ResourceManager.GetString("clsTree_Workflow", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_MyWorkspace() As String
            Get
                Return ResourceManager.GetString("clsTree_MyWorkspace", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_FavoriteFiles() As String
            Get
                Return ResourceManager.GetString("clsTree_FavoriteFiles", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_FavoriteFolders() As String
            Get
                Return ResourceManager.GetString("clsTree_FavoriteFolders", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_PublicShareLinks() As String
            Get
                Return ResourceManager.GetString("clsTree_PublicShareLinks", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_RequestLinks() As String
            Get
                Return ResourceManager.GetString("clsTree_RequestLinks", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_SignRequests() As String
            Get
                Return ResourceManager.GetString("clsTree_SignRequests", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTree_SharedSpace() As String
            Get
                Return ResourceManager.GetString("clsTree_SharedSpace", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Profile_Email() As String
            Get
                Return ResourceManager.GetString("Profile_Email", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Prop_CC() As String
            Get
                Return ResourceManager.GetString("Prop_CC", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Prop_FromEmail() As String
            Get
                Return ResourceManager.GetString("Prop_FromEmail", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Prop_FromName() As String
            Get
                Return ResourceManager.GetString("Prop_FromName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Prop_Received() As String
            Get
                Return ResourceManager.GetString("Prop_Received", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Prop_Subject() As String
            Get
                Return ResourceManager.GetString("Prop_Subject", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Prop_to() As String
            Get
                Return ResourceManager.GetString("Prop_to", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Create_Indexes() As String
            Get
                Return ResourceManager.GetString("Create_Indexes", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Edit_Indexes() As String
            Get
                Return ResourceManager.GetString("Edit_Indexes", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionCancel() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionCancel", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionClose() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionClose", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Section_Cap_Name() As String
            Get
                Return ResourceManager.GetString("Section_Cap_Name", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Default_Text() As String
            Get
                Return ResourceManager.GetString("Default_Text", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_Add() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Add", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Profile_Text() As String
            Get
                Return ResourceManager.GetString("Profile_Text", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property General_Profile() As String
            Get
                Return ResourceManager.GetString("General_Profile", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Cap_Name() As String
            Get
                Return ResourceManager.GetString("Cap_Name", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Section_Cap_ID() As String
            Get
                Return ResourceManager.GetString("Section_Cap_ID", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_PleaseWait() As String
            Get
                Return ResourceManager.GetString("App_PleaseWait", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Version_Original_File() As String
            Get
                Return ResourceManager.GetString("Version_Original_File", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionAdd() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionAdd", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionEdit() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionEdit", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_Title() As String
            Get
                Return ResourceManager.GetString("Login_Title", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_UserName() As String
            Get
                Return ResourceManager.GetString("Login_UserName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_Password() As String
            Get
                Return ResourceManager.GetString("Login_Password", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_OK() As String
            Get
                Return ResourceManager.GetString("Login_OK", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_EnterUserName() As String
            Get
                Return ResourceManager.GetString("Login_EnterUserName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_Wrong() As String
            Get
                Return ResourceManager.GetString("Login_Wrong", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_Inactive() As String
            Get
                Return ResourceManager.GetString("Login_Inactive", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Login_TwoFAFailed() As String
            Get
                Return ResourceManager.GetString("Login_TwoFAFailed", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_CreatedDt() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_CreatedDt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionOpen() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionOpen", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionView() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionView", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property frmMain_FolderSearch() As String
            Get
                Return ResourceManager.GetString("frmMain_FolderSearch", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTask_Type_In() As String
            Get
                Return ResourceManager.GetString("clsTask_Type_In", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTask_Type_Out() As String
            Get
                Return ResourceManager.GetString("clsTask_Type_Out", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTask_Type_Personal() As String
            Get
                Return ResourceManager.GetString("clsTask_Type_Personal", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Saved_Search() As String
            Get
                Return ResourceManager.GetString("Saved_Search", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DigitalSignStatus1() As String
            Get
                Return ResourceManager.GetString("DigitalSignStatus1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DigitalSignStatus2() As String
            Get
                Return ResourceManager.GetString("DigitalSignStatus2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DigitalSignStatus3() As String
            Get
                Return ResourceManager.GetString("DigitalSignStatus3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DigitalSignStatus4() As String
            Get
                Return ResourceManager.GetString("DigitalSignStatus4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status8() As String
            Get
                Return ResourceManager.GetString("OCR_status8", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_Trial_expired() As String
            Get
                Return ResourceManager.GetString("OCR_Trial_expired", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_Not_Activate() As String
            Get
                Return ResourceManager.GetString("OCR_Not_Activate", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status1() As String
            Get
                Return ResourceManager.GetString("OCR_status1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status2() As String
            Get
                Return ResourceManager.GetString("OCR_status2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status3() As String
            Get
                Return ResourceManager.GetString("OCR_status3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status4() As String
            Get
                Return ResourceManager.GetString("OCR_status4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status5() As String
            Get
                Return ResourceManager.GetString("OCR_status5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status6() As String
            Get
                Return ResourceManager.GetString("OCR_status6", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status7() As String
            Get
                Return ResourceManager.GetString("OCR_status7", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status9() As String
            Get
                Return ResourceManager.GetString("OCR_status9", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_status10() As String
            Get
                Return ResourceManager.GetString("OCR_status10", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Previous_Page() As String
            Get
                Return ResourceManager.GetString("Previous_Page", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property autoemaiSetup_02() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("autoemaiSetup_02", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WF_WFNotAvail() As String
            Get
                Return ResourceManager.GetString("WF_WFNotAvail", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WF_cancelWf() As String
            Get
                Return ResourceManager.GetString("WF_cancelWf", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WF_CurWorkflow() As String
            Get
                Return ResourceManager.GetString("WF_CurWorkflow", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WF_CurStep() As String
            Get
                Return ResourceManager.GetString("WF_CurStep", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WF_TakeAction() As String
            Get
                Return ResourceManager.GetString("WF_TakeAction", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WF_Takeownership() As String
            Get
                Return ResourceManager.GetString("WF_Takeownership", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WF_SurrenderOwnership() As String
            Get
                Return ResourceManager.GetString("WF_SurrenderOwnership", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WF_Delegate() As String
            Get
                Return ResourceManager.GetString("WF_Delegate", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_No() As String
            Get
                Return ResourceManager.GetString("App_No", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_Yes() As String
            Get
                Return ResourceManager.GetString("App_Yes", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property SS_Remove() As String
            Get
                Return ResourceManager.GetString("SS_Remove", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DELETEATTACHMENTS() As String
            Get
                Return ResourceManager.GetString("DELETEATTACHMENTS", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property SLAndOther() As String
            Get
                Return ResourceManager.GetString("SLAndOther", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PS_Subject() As String
            Get
                Return ResourceManager.GetString("PS_Subject", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property RL_DocumentRequestFor() As String
            Get
                Return ResourceManager.GetString("RL_DocumentRequestFor", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_NewTab() As String
            Get
                Return ResourceManager.GetString("App_NewTab", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property tbtnShowExpiredlinksCaption1() As String
            Get
                Return ResourceManager.GetString("tbtnShowExpiredlinksCaption1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property tbtnSearchIn_text() As String
            Get
                Return ResourceManager.GetString("tbtnSearchIn_text", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTask_TaskCount0() As String
            Get
                Return ResourceManager.GetString("clsTask_TaskCount0", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTask_TaskCount() As String
            Get
                Return ResourceManager.GetString("clsTask_TaskCount", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property frmMain_ZereTotObjects() As String
            Get
                Return ResourceManager.GetString("frmMain_ZereTotObjects", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property frmMain_ZeroObjSelected() As String
            Get
                Return ResourceManager.GetString("frmMain_ZeroObjSelected", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CreateFolders() As String
            Get
                Return ResourceManager.GetString("CreateFolders", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileFolder() As String
            Get
                Return ResourceManager.GetString("FileFolder", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Folder_Template() As String
            Get
                Return ResourceManager.GetString("Folder_Template", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_Processing() As String
            Get
                Return ResourceManager.GetString("App_Processing", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_Foldername() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Foldername", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Security_Text() As String
            Get
                Return ResourceManager.GetString("Security_Text", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Audit_Text() As String
            Get
                Return ResourceManager.GetString("Audit_Text", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_Version() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Version", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileAttrib() As String
            Get
                Return ResourceManager.GetString("FileAttrib", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_OtherFileIndex() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_OtherFileIndex", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_ApplyChanges() As String
            Get
                Return ResourceManager.GetString("App_ApplyChanges", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTask_HighPrority() As String
            Get
                Return ResourceManager.GetString("clsTask_HighPrority", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_DueDtChangedTOBY() As String
            Get
                Return ResourceManager.GetString("TaskEvent_DueDtChangedTOBY", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property AuditRemarks_Route() As String
            Get
                Return ResourceManager.GetString("AuditRemarks_Route", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_AttachDoc() As String
            Get
                Return ResourceManager.GetString("TaskEvent_AttachDoc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_AssDocument() As String
            Get
                Return ResourceManager.GetString("TaskEvent_AssDocument", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_attached() As String
            Get
                Return ResourceManager.GetString("TaskEvent_attached", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_removed() As String
            Get
                Return ResourceManager.GetString("TaskEvent_removed", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_TitleChangedBy() As String
            Get
                Return ResourceManager.GetString("TaskEvent_TitleChangedBy", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_TitleChanged() As String
            Get
                Return ResourceManager.GetString("TaskEvent_TitleChanged", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_MarkDone() As String
            Get
                Return ResourceManager.GetString("TaskEvent_MarkDone", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_MarkPending() As String
            Get
                Return ResourceManager.GetString("TaskEvent_MarkPending", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsTask_NormalPrority() As String
            Get
                Return ResourceManager.GetString("clsTask_NormalPrority", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_ForwardedTo() As String
            Get
                Return ResourceManager.GetString("TaskEvent_ForwardedTo", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_WithoutNote() As String
            Get
                Return ResourceManager.GetString("TaskEvent_WithoutNote", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TaskEvent_WithNote() As String
            Get
                Return ResourceManager.GetString("TaskEvent_WithNote", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property frmNewTask_Cap5() As String
            Get
                Return ResourceManager.GetString("frmNewTask_Cap5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property BatchFolder() As String
            Get
                Return ResourceManager.GetString("BatchFolder", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Profile_Cap_Name() As String
            Get
                Return ResourceManager.GetString("Profile_Cap_Name", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Profile_Cap_ID() As String
            Get
                Return ResourceManager.GetString("Profile_Cap_ID", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property NewFolder() As String
            Get
                Return ResourceManager.GetString("NewFolder", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Dynamic_username() As String
            Get
                Return ResourceManager.GetString("Dynamic_username", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Dynamic_Emaild() As String
            Get
                Return ResourceManager.GetString("Dynamic_Emaild", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_DD() As String
            Get
                Return ResourceManager.GetString("DateFormat_DD", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_YY() As String
            Get
                Return ResourceManager.GetString("DateFormat_YY", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_DDD() As String
            Get
                Return ResourceManager.GetString("DateFormat_DDD", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_DDMMYYYY() As String
            Get
                Return ResourceManager.GetString("DateFormat_DDMMYYYY", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_MMDDYYYY() As String
            Get
                Return ResourceManager.GetString("DateFormat_MMDDYYYY", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_YYYYMMDD() As String
            Get
                Return ResourceManager.GetString("DateFormat_YYYYMMDD", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_MM() As String
            Get
                Return ResourceManager.GetString("DateFormat_MM", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_MMM() As String
            Get
                Return ResourceManager.GetString("DateFormat_MMM", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_YYYY() As String
            Get
                Return ResourceManager.GetString("DateFormat_YYYY", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_HHmmss() As String
            Get
                Return ResourceManager.GetString("DateFormat_HHmmss", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_hhmmsstt() As String
            Get
                Return ResourceManager.GetString("DateFormat_hhmmsstt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_HH() As String
            Get
                Return ResourceManager.GetString("DateFormat_HH", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_hh1() As String
            Get
                Return ResourceManager.GetString("DateFormat_hh1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_ss() As String
            Get
                Return ResourceManager.GetString("DateFormat_ss", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DateFormat_tt() As String
            Get
                Return ResourceManager.GetString("DateFormat_tt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode1() As String
            Get
                Return ResourceManager.GetString("OptionNode1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode2() As String
            Get
                Return ResourceManager.GetString("OptionNode2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode3() As String
            Get
                Return ResourceManager.GetString("OptionNode3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode4() As String
            Get
                Return ResourceManager.GetString("OptionNode4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode5() As String
            Get
                Return ResourceManager.GetString("OptionNode5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode6() As String
            Get
                Return ResourceManager.GetString("OptionNode6", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode7() As String
            Get
                Return ResourceManager.GetString("OptionNode7", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode8() As String
            Get
                Return ResourceManager.GetString("OptionNode8", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode9() As String
            Get
                Return ResourceManager.GetString("OptionNode9", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode10() As String
            Get
                Return ResourceManager.GetString("OptionNode10", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Option_CheckInCheckOut() As String
            Get
                Return ResourceManager.GetString("Option_CheckInCheckOut", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ExplorerOnXP() As String
            Get
                Return ResourceManager.GetString("ExplorerOnXP", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OptionNode7A() As String
            Get
                Return ResourceManager.GetString("OptionNode7A", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionDelete() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionDelete", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_OriginalDt() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_OriginalDt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_IncSubFolder() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_IncSubFolder", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_PresStructure() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_PresStructure", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_DelFromSource() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_DelFromSource", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_Changes() As String
            Get
                Return ResourceManager.GetString("PDFEditor_Changes", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_NoChanges() As String
            Get
                Return ResourceManager.GetString("PDFEditor_NoChanges", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_FolderBrowserDesc() As String
            Get
                Return ResourceManager.GetString("App_FolderBrowserDesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_page() As String
            Get
                Return ResourceManager.GetString("PDFEditor_page", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_ObjProp() As String
            Get
                Return ResourceManager.GetString("PDFEditor_ObjProp", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_WaitDialogMsg() As String
            Get
                Return ResourceManager.GetString("App_WaitDialogMsg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_Customize() As String
            Get
                Return ResourceManager.GetString("PDFEditor_Customize", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_Static() As String
            Get
                Return ResourceManager.GetString("PDFEditor_Static", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_Dyanamic() As String
            Get
                Return ResourceManager.GetString("PDFEditor_Dyanamic", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CustomStamp1() As String
            Get
                Return ResourceManager.GetString("CustomStamp1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CustomStamp2() As String
            Get
                Return ResourceManager.GetString("CustomStamp2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CustomStamp3() As String
            Get
                Return ResourceManager.GetString("CustomStamp3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CustomStamp7() As String
            Get
                Return ResourceManager.GetString("CustomStamp7", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CustomStamp4() As String
            Get
                Return ResourceManager.GetString("CustomStamp4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CustomStamp5() As String
            Get
                Return ResourceManager.GetString("CustomStamp5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CustomStamp6() As String
            Get
                Return ResourceManager.GetString("CustomStamp6", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFEditor_FileProp() As String
            Get
                Return ResourceManager.GetString("PDFEditor_FileProp", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ExportDocumentPreview() As String
            Get
                Return ResourceManager.GetString("ExportDocumentPreview", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property plusgreen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("plusgreen", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property txtFileReport1() As String
            Get
                Return ResourceManager.GetString("txtFileReport1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_SrNo() As String
            Get
                Return ResourceManager.GetString("Title_SrNo", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_DocumentExtension() As String
            Get
                Return ResourceManager.GetString("Title_DocumentExtension", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_Report_Count() As String
            Get
                Return ResourceManager.GetString("Title_Report_Count", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TotalFiles() As String
            Get
                Return ResourceManager.GetString("TotalFiles", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property txtFileReport2() As String
            Get
                Return ResourceManager.GetString("txtFileReport2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Cabinet() As String
            Get
                Return ResourceManager.GetString("Cabinet", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property txtFileReport3() As String
            Get
                Return ResourceManager.GetString("txtFileReport3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_UserName() As String
            Get
                Return ResourceManager.GetString("clsGrid_UserName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property txtFileReport4() As String
            Get
                Return ResourceManager.GetString("txtFileReport4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CheckedOutBy() As String
            Get
                Return ResourceManager.GetString("CheckedOutBy", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_OCRSummary() As String
            Get
                Return ResourceManager.GetString("Title_OCRSummary", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_TotalOCRed() As String
            Get
                Return ResourceManager.GetString("Title_TotalOCRed", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_TotalPendingOCR() As String
            Get
                Return ResourceManager.GetString("Title_TotalPendingOCR", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_TotalSkipped() As String
            Get
                Return ResourceManager.GetString("Title_TotalSkipped", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_TotalNotMarkedOCT() As String
            Get
                Return ResourceManager.GetString("Title_TotalNotMarkedOCT", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileRpt_CheckOutFiles() As String
            Get
                Return ResourceManager.GetString("FileRpt_CheckOutFiles", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileRpt_AssignedProfile() As String
            Get
                Return ResourceManager.GetString("FileRpt_AssignedProfile", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_Report_FileName() As String
            Get
                Return ResourceManager.GetString("Title_Report_FileName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property gridCol1() As String
            Get
                Return ResourceManager.GetString("gridCol1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Cap_Desc() As String
            Get
                Return ResourceManager.GetString("Cap_Desc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileRpt_FileOwner() As String
            Get
                Return ResourceManager.GetString("FileRpt_FileOwner", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_FileOwner() As String
            Get
                Return ResourceManager.GetString("Title_FileOwner", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileRpt_UserByGroup() As String
            Get
                Return ResourceManager.GetString("FileRpt_UserByGroup", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_GroupName() As String
            Get
                Return ResourceManager.GetString("Title_GroupName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_UserName() As String
            Get
                Return ResourceManager.GetString("Title_UserName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_FullName() As String
            Get
                Return ResourceManager.GetString("Title_FullName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_UserDesc() As String
            Get
                Return ResourceManager.GetString("Title_UserDesc", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FileRpt_Ver() As String
            Get
                Return ResourceManager.GetString("FileRpt_Ver", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Title_VersionReport() As String
            Get
                Return ResourceManager.GetString("Title_VersionReport", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property NewFilesAddedbyCabinet() As String
            Get
                Return ResourceManager.GetString("NewFilesAddedbyCabinet", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FilesAdded() As String
            Get
                Return ResourceManager.GetString("FilesAdded", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property NewFilesaddedbyUser() As String
            Get
                Return ResourceManager.GetString("NewFilesaddedbyUser", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property UserName() As String
            Get
                Return ResourceManager.GetString("UserName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property SubTotal() As String
            Get
                Return ResourceManager.GetString("SubTotal", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TotalFilesbyProfile() As String
            Get
                Return ResourceManager.GetString("TotalFilesbyProfile", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_A4() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_A4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_B5() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_B5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_US_ltr() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_US_ltr", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_US_legal() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_US_legal", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_A5() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_A5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_B4() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_B4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_B6() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_B6", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_US_Ledger() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_US_Ledger", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_US_Exec() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_US_Exec", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_A3() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_A3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Scanner_PaperSize_A2() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_A2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Frmreport_cap1() As String
            Get
                Return ResourceManager.GetString("Frmreport_cap1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Frmreport_cap2() As String
            Get
                Return ResourceManager.GetString("Frmreport_cap2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property rep_width() As String
            Get
                Return ResourceManager.GetString("rep_width", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_AtLeast() As String
            Get
                Return ResourceManager.GetString("Search_AtLeast", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property plus_circle() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("plus_circle", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Search_Cond_AND() As String
            Get
                Return ResourceManager.GetString("Search_Cond_AND", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Cond_OR() As String
            Get
                Return ResourceManager.GetString("Search_Cond_OR", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Property_Value() As String
            Get
                Return ResourceManager.GetString("Property_Value", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_CheckOut_All() As String
            Get
                Return ResourceManager.GetString("Search_CheckOut_All", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_ModifiedDt() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_ModifiedDt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_GVProf_CONDITION_Cap() As String
            Get
                Return ResourceManager.GetString("Search_GVProf_CONDITION_Cap", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_GVProf_INDEXNAME_Cap() As String
            Get
                Return ResourceManager.GetString("Search_GVProf_INDEXNAME_Cap", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_GVProf_CRITERIA_Cap() As String
            Get
                Return ResourceManager.GetString("Search_GVProf_CRITERIA_Cap", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_GVProf_INDEXVAL_Cap() As String
            Get
                Return ResourceManager.GetString("Search_GVProf_INDEXVAL_Cap", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Crit_IS() As String
            Get
                Return ResourceManager.GetString("Search_Crit_IS", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Crit_CONTAINS() As String
            Get
                Return ResourceManager.GetString("Search_Crit_CONTAINS", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Crit_Eq() As String
            Get
                Return ResourceManager.GetString("Search_Crit_Eq", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Crit_GT() As String
            Get
                Return ResourceManager.GetString("Search_Crit_GT", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_Crit_LT() As String
            Get
                Return ResourceManager.GetString("Search_Crit_LT", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Search_IN() As String
            Get
                Return ResourceManager.GetString("Search_IN", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property frmAudit_Events_Items40() As String
            Get
                Return ResourceManager.GetString("frmAudit_Events_Items40", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EFORMLISTING() As String
            Get
                Return ResourceManager.GetString("EFORMLISTING", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EFormActive() As String
            Get
                Return ResourceManager.GetString("EFormActive", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFViewer_strstatus2() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFViewer_strstatus4() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFViewer_strstatus1() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFViewer_strstatus5() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PDFViewer_strstatus3() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property AppVerDigiSignature() As String
            Get
                Return ResourceManager.GetString("AppVerDigiSignature", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property AppVerDigiCertification() As String
            Get
                Return ResourceManager.GetString("AppVerDigiCertification", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Rights_UndoCheckout() As String
            Get
                Return ResourceManager.GetString("Rights_UndoCheckout", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property App_Confirmation() As String
            Get
                Return ResourceManager.GetString("App_Confirmation", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_User() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_User", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grid_Cap_Documents() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Documents", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Select_Template() As String
            Get
                Return ResourceManager.GetString("Select_Template", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ChkCreate_PublicLink() As String
            Get
                Return ResourceManager.GetString("ChkCreate_PublicLink", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_WFCap_ActionBy() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_ActionBy", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_WFCap_ActionDt() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_ActionDt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_WFCap_Transition() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_Transition", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_WFCap_Comment() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_Comment", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_WFCap_WFDocName() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_WFDocName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsGrid_WFCapDet_StepName() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCapDet_StepName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionSubmit() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionSubmit", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property AppEdit() As String
            Get
                Return ResourceManager.GetString("AppEdit", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WFLockmsg() As String
            Get
                Return ResourceManager.GetString("WFLockmsg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WFTakeOSmsg() As String
            Get
                Return ResourceManager.GetString("WFTakeOSmsg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WFTakeOSmsgSurrender() As String
            Get
                Return ResourceManager.GetString("WFTakeOSmsgSurrender", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property WFViewmsg() As String
            Get
                Return ResourceManager.GetString("WFViewmsg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionOK() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionOK", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ButtonCaptionNext() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionNext", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property OCR_cursor2() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("OCR_cursor2", resourceCulture), System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property Windows_SVI() As String
            Get
                Return ResourceManager.GetString("Windows_SVI", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Watch_LCF() As String
            Get
                Return ResourceManager.GetString("Watch_LCF", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Watch_SWF() As String
            Get
                Return ResourceManager.GetString("Watch_SWF", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property search() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("search", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Deleting_FilesFolders() As String
            Get
                Return ResourceManager.GetString("Deleting_FilesFolders", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Option_ClearTem_Msg() As String
            Get
                Return ResourceManager.GetString("Option_ClearTem_Msg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_CopyOf() As String
            Get
                Return ResourceManager.GetString("clsFile_CopyOf", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_ExportMailSubject() As String
            Get
                Return ResourceManager.GetString("clsFile_ExportMailSubject", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property clsFile_ExportMailBody() As String
            Get
                Return ResourceManager.GetString("clsFile_ExportMailBody", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property AuditRemarks_Checkout() As String
            Get
                Return ResourceManager.GetString("AuditRemarks_Checkout", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DVEmailJOb() As String
            Get
                Return ResourceManager.GetString("DVEmailJOb", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
