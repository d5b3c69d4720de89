Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ZenleRex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _Next() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Next", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Applying changes.
        '''</summary>
        Friend ReadOnly Property App_ApplyChanges() As String
            Get
                Return ResourceManager.GetString("App_ApplyChanges", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Building the file list.
        '''</summary>
        Friend ReadOnly Property App_BuildingFileList_Data() As String
            Get
                Return ResourceManager.GetString("App_BuildingFileList_Data", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Check in.
        '''</summary>
        Friend ReadOnly Property app_checkin1() As String
            Get
                Return ResourceManager.GetString("app_checkin1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Confirmation.
        '''</summary>
        Friend ReadOnly Property App_Confirmation() As String
            Get
                Return ResourceManager.GetString("App_Confirmation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select the location.
        '''</summary>
        Friend ReadOnly Property App_FolderBrowserDesc() As String
            Get
                Return ResourceManager.GetString("App_FolderBrowserDesc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No.
        '''</summary>
        Friend ReadOnly Property App_No() As String
            Get
                Return ResourceManager.GetString("App_No", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please wait....
        '''</summary>
        Friend ReadOnly Property App_PleaseWait() As String
            Get
                Return ResourceManager.GetString("App_PleaseWait", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Processing.
        '''</summary>
        Friend ReadOnly Property App_Processing() As String
            Get
                Return ResourceManager.GetString("App_Processing", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Search Results.
        '''</summary>
        Friend ReadOnly Property App_SeachTabText() As String
            Get
                Return ResourceManager.GetString("App_SeachTabText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Total objects:.
        '''</summary>
        Friend ReadOnly Property App_Total_Objects() As String
            Get
                Return ResourceManager.GetString("App_Total_Objects", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to object(s) selected.
        '''</summary>
        Friend ReadOnly Property App_Total_ObjSelected() As String
            Get
                Return ResourceManager.GetString("App_Total_ObjSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Loading.
        '''</summary>
        Friend ReadOnly Property App_WaitDialogMsg() As String
            Get
                Return ResourceManager.GetString("App_WaitDialogMsg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Yes.
        '''</summary>
        Friend ReadOnly Property App_Yes() As String
            Get
                Return ResourceManager.GetString("App_Yes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edit.
        '''</summary>
        Friend ReadOnly Property AppEdit() As String
            Get
                Return ResourceManager.GetString("AppEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document certified with a digital signature.
        '''</summary>
        Friend ReadOnly Property AppVerDigiCertification() As String
            Get
                Return ResourceManager.GetString("AppVerDigiCertification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document signed with a digital signature.
        '''</summary>
        Friend ReadOnly Property AppVerDigiSignature() As String
            Get
                Return ResourceManager.GetString("AppVerDigiSignature", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Audit template.
        '''</summary>
        Friend ReadOnly Property Audit_Text() As String
            Get
                Return ResourceManager.GetString("Audit_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Exported {0} to {1}.
        '''</summary>
        Friend ReadOnly Property AuditRemarks_Export() As String
            Get
                Return ResourceManager.GetString("AuditRemarks_Export", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Renamed from {0} to {1}.
        '''</summary>
        Friend ReadOnly Property AuditRemarks_FromTo() As String
            Get
                Return ResourceManager.GetString("AuditRemarks_FromTo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Attached to task '{0}' by {1}.
        '''</summary>
        Friend ReadOnly Property AuditRemarks_Route() As String
            Get
                Return ResourceManager.GetString("AuditRemarks_Route", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch folder.
        '''</summary>
        Friend ReadOnly Property BatchFolder() As String
            Get
                Return ResourceManager.GetString("BatchFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add.
        '''</summary>
        Friend ReadOnly Property ButtonCaptionAdd() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionAdd", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cancel.
        '''</summary>
        Friend ReadOnly Property ButtonCaptionCancel() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionCancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Close.
        '''</summary>
        Friend ReadOnly Property ButtonCaptionClose() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Delete.
        '''</summary>
        Friend ReadOnly Property ButtonCaptionDelete() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionDelete", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edit.
        '''</summary>
        Friend ReadOnly Property ButtonCaptionEdit() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Next.
        '''</summary>
        Friend ReadOnly Property ButtonCaptionNext() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionNext", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to OK.
        '''</summary>
        Friend ReadOnly Property ButtonCaptionOK() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionOK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Submit.
        '''</summary>
        Friend ReadOnly Property ButtonCaptionSubmit() As String
            Get
                Return ResourceManager.GetString("ButtonCaptionSubmit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Description.
        '''</summary>
        Friend ReadOnly Property Cap_Desc() As String
            Get
                Return ResourceManager.GetString("Cap_Desc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Name.
        '''</summary>
        Friend ReadOnly Property Cap_Name() As String
            Get
                Return ResourceManager.GetString("Cap_Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Create public link.
        '''</summary>
        Friend ReadOnly Property ChkCreate_PublicLink() As String
            Get
                Return ResourceManager.GetString("ChkCreate_PublicLink", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Accessed Date.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_AccessedDt() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_AccessedDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Created Date.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_CreatedDt() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_CreatedDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Size.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_DisplaySize() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_DisplaySize", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document ID.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_DocID() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_DocID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document ID.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_DocID_custom() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_DocID_custom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document Status.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_DocStatus() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_DocStatus", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Description.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_FDesc() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_FDesc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Name.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_FName() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_FName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Location.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_Location() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Location", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Modified Date.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_ModifiedDt() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_ModifiedDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Checked Out By.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_OutBy() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_OutBy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Owner.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_Owner() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Owner", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page Count.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_PageCount() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_PageCount", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Path.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_Path() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Path", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version.
        '''</summary>
        Friend ReadOnly Property clsGrid_Cap_Version() As String
            Get
                Return ResourceManager.GetString("clsGrid_Cap_Version", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to User Name.
        '''</summary>
        Friend ReadOnly Property clsGrid_UserName() As String
            Get
                Return ResourceManager.GetString("clsGrid_UserName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Action By.
        '''</summary>
        Friend ReadOnly Property clsGrid_WFCap_ActionBy() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_ActionBy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Action Date.
        '''</summary>
        Friend ReadOnly Property clsGrid_WFCap_ActionDt() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_ActionDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Comments.
        '''</summary>
        Friend ReadOnly Property clsGrid_WFCap_Comment() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_Comment", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document notes.
        '''</summary>
        Friend ReadOnly Property clsGrid_WFCap_DocNote() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_DocNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Transition.
        '''</summary>
        Friend ReadOnly Property clsGrid_WFCap_Transition() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_Transition", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Documents.
        '''</summary>
        Friend ReadOnly Property clsGrid_WFCap_WFDocName() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCap_WFDocName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Step.
        '''</summary>
        Friend ReadOnly Property clsGrid_WFCapDet_StepName() As String
            Get
                Return ResourceManager.GetString("clsGrid_WFCapDet_StepName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to High.
        '''</summary>
        Friend ReadOnly Property clsTask_HighPrority() As String
            Get
                Return ResourceManager.GetString("clsTask_HighPrority", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Normal.
        '''</summary>
        Friend ReadOnly Property clsTask_NormalPrority() As String
            Get
                Return ResourceManager.GetString("clsTask_NormalPrority", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Color() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Color", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Color1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Color1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Create index.
        '''</summary>
        Friend ReadOnly Property Create_Indexes() As String
            Get
                Return ResourceManager.GetString("Create_Indexes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Creating folders.
        '''</summary>
        Friend ReadOnly Property CreateFolders() As String
            Get
                Return ResourceManager.GetString("CreateFolders", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} by {1} on {2} at {3}.
        '''</summary>
        Friend ReadOnly Property CustomStamp1() As String
            Get
                Return ResourceManager.GetString("CustomStamp1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} by {1} on {2}.
        '''</summary>
        Friend ReadOnly Property CustomStamp2() As String
            Get
                Return ResourceManager.GetString("CustomStamp2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} by {1} at {2}.
        '''</summary>
        Friend ReadOnly Property CustomStamp3() As String
            Get
                Return ResourceManager.GetString("CustomStamp3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} on {1} at {2}.
        '''</summary>
        Friend ReadOnly Property CustomStamp4() As String
            Get
                Return ResourceManager.GetString("CustomStamp4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} on {1}.
        '''</summary>
        Friend ReadOnly Property CustomStamp5() As String
            Get
                Return ResourceManager.GetString("CustomStamp5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} at {1}.
        '''</summary>
        Friend ReadOnly Property CustomStamp6() As String
            Get
                Return ResourceManager.GetString("CustomStamp6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} by {1}.
        '''</summary>
        Friend ReadOnly Property CustomStamp7() As String
            Get
                Return ResourceManager.GetString("CustomStamp7", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [DD].
        '''</summary>
        Friend ReadOnly Property DateFormat_DD() As String
            Get
                Return ResourceManager.GetString("DateFormat_DD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [DDD].
        '''</summary>
        Friend ReadOnly Property DateFormat_DDD() As String
            Get
                Return ResourceManager.GetString("DateFormat_DDD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [DDMMYYYY].
        '''</summary>
        Friend ReadOnly Property DateFormat_DDMMYYYY() As String
            Get
                Return ResourceManager.GetString("DateFormat_DDMMYYYY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [HH].
        '''</summary>
        Friend ReadOnly Property DateFormat_HH() As String
            Get
                Return ResourceManager.GetString("DateFormat_HH", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [hh].
        '''</summary>
        Friend ReadOnly Property DateFormat_hh1() As String
            Get
                Return ResourceManager.GetString("DateFormat_hh1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [HHmmss].
        '''</summary>
        Friend ReadOnly Property DateFormat_HHmmss() As String
            Get
                Return ResourceManager.GetString("DateFormat_HHmmss", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [hhmmsstt].
        '''</summary>
        Friend ReadOnly Property DateFormat_hhmmsstt() As String
            Get
                Return ResourceManager.GetString("DateFormat_hhmmsstt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [MM].
        '''</summary>
        Friend ReadOnly Property DateFormat_MM() As String
            Get
                Return ResourceManager.GetString("DateFormat_MM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [MMDDYYYY].
        '''</summary>
        Friend ReadOnly Property DateFormat_MMDDYYYY() As String
            Get
                Return ResourceManager.GetString("DateFormat_MMDDYYYY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [MMM].
        '''</summary>
        Friend ReadOnly Property DateFormat_MMM() As String
            Get
                Return ResourceManager.GetString("DateFormat_MMM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [ss].
        '''</summary>
        Friend ReadOnly Property DateFormat_ss() As String
            Get
                Return ResourceManager.GetString("DateFormat_ss", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [tt].
        '''</summary>
        Friend ReadOnly Property DateFormat_tt() As String
            Get
                Return ResourceManager.GetString("DateFormat_tt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [YY].
        '''</summary>
        Friend ReadOnly Property DateFormat_YY() As String
            Get
                Return ResourceManager.GetString("DateFormat_YY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [YYYY].
        '''</summary>
        Friend ReadOnly Property DateFormat_YYYY() As String
            Get
                Return ResourceManager.GetString("DateFormat_YYYY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [YYYYMMDD].
        '''</summary>
        Friend ReadOnly Property DateFormat_YYYYMMDD() As String
            Get
                Return ResourceManager.GetString("DateFormat_YYYYMMDD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Default.
        '''</summary>
        Friend ReadOnly Property Default_Text() As String
            Get
                Return ResourceManager.GetString("Default_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Deleting files and folders.
        '''</summary>
        Friend ReadOnly Property Deleting_FilesFolders() As String
            Get
                Return ResourceManager.GetString("Deleting_FilesFolders", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Email].
        '''</summary>
        Friend ReadOnly Property Dynamic_Emaild() As String
            Get
                Return ResourceManager.GetString("Dynamic_Emaild", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [UserName].
        '''</summary>
        Friend ReadOnly Property Dynamic_username() As String
            Get
                Return ResourceManager.GetString("Dynamic_username", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edit index.
        '''</summary>
        Friend ReadOnly Property Edit_Indexes() As String
            Get
                Return ResourceManager.GetString("Edit_Indexes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property editProfile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("editProfile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Published.
        '''</summary>
        Friend ReadOnly Property EFormActive() As String
            Get
                Return ResourceManager.GetString("EFormActive", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to E-forms.
        '''</summary>
        Friend ReadOnly Property EFORMLISTING() As String
            Get
                Return ResourceManager.GetString("EFORMLISTING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The explorer view needs a newer version of Windows..
        '''</summary>
        Friend ReadOnly Property ExplorerOnXP() As String
            Get
                Return ResourceManager.GetString("ExplorerOnXP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to from the document preview.
        '''</summary>
        Friend ReadOnly Property ExportDocumentPreview() As String
            Get
                Return ResourceManager.GetString("ExportDocumentPreview", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to from the client.
        '''</summary>
        Friend ReadOnly Property ExportFromClient() As String
            Get
                Return ResourceManager.GetString("ExportFromClient", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Exporting files.
        '''</summary>
        Friend ReadOnly Property Exporting_files() As String
            Get
                Return ResourceManager.GetString("Exporting_files", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to File name.
        '''</summary>
        Friend ReadOnly Property File_Name() As String
            Get
                Return ResourceManager.GetString("File_Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to File Attributes.
        '''</summary>
        Friend ReadOnly Property FileAttrib() As String
            Get
                Return ResourceManager.GetString("FileAttrib", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to file(s)/folder(s)?.
        '''</summary>
        Friend ReadOnly Property FileFolder() As String
            Get
                Return ResourceManager.GetString("FileFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property filjpg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("filjpg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder template.
        '''</summary>
        Friend ReadOnly Property Folder_Template() As String
            Get
                Return ResourceManager.GetString("Folder_Template", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Undo check-out.
        '''</summary>
        Friend ReadOnly Property frmAudit_Events_Items22() As String
            Get
                Return ResourceManager.GetString("frmAudit_Events_Items22", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shared space.
        '''</summary>
        Friend ReadOnly Property frmAudit_Events_Items40() As String
            Get
                Return ResourceManager.GetString("frmAudit_Events_Items40", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Search folder.
        '''</summary>
        Friend ReadOnly Property frmMain_FolderSearch() As String
            Get
                Return ResourceManager.GetString("frmMain_FolderSearch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select documents.
        '''</summary>
        Friend ReadOnly Property frmNewTask_Cap5() As String
            Get
                Return ResourceManager.GetString("frmNewTask_Cap5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to PDF Viewer.
        '''</summary>
        Friend ReadOnly Property frmPDFViewerTitle() As String
            Get
                Return ResourceManager.GetString("frmPDFViewerTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to New report.
        '''</summary>
        Friend ReadOnly Property Frmreport_cap1() As String
            Get
                Return ResourceManager.GetString("Frmreport_cap1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edit report.
        '''</summary>
        Friend ReadOnly Property Frmreport_cap2() As String
            Get
                Return ResourceManager.GetString("Frmreport_cap2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to General.
        '''</summary>
        Friend ReadOnly Property General_Profile() As String
            Get
                Return ResourceManager.GetString("General_Profile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_Add() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Add", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Created Date.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_CreatedDt() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_CreatedDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Delete from source.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_DelFromSource() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_DelFromSource", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Documents.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_Documents() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Documents", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder Name.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_Foldername() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Foldername", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Include sub-folders.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_IncSubFolder() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_IncSubFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Modified Date.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_ModifiedDt() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_ModifiedDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Keep original date.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_OriginalDt() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_OriginalDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Other file indexes.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_OtherFileIndex() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_OtherFileIndex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Preserve structure.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_PresStructure() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_PresStructure", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to User.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_User() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_User", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version.
        '''</summary>
        Friend ReadOnly Property Grid_Cap_Version() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Version", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icon_cross() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_cross", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to by.
        '''</summary>
        Friend ReadOnly Property Mod_by() As String
            Get
                Return ResourceManager.GetString("Mod_by", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to NAME.
        '''</summary>
        Friend ReadOnly Property [Name]() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to New folder.
        '''</summary>
        Friend ReadOnly Property NewFolder() As String
            Get
                Return ResourceManager.GetString("NewFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property OCR_cursor2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("OCR_cursor2", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Check-in/Check-out.
        '''</summary>
        Friend ReadOnly Property Option_CheckInCheckOut() As String
            Get
                Return ResourceManager.GetString("Option_CheckInCheckOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Clear.
        '''</summary>
        Friend ReadOnly Property Option_ClearTem_Msg() As String
            Get
                Return ResourceManager.GetString("Option_ClearTem_Msg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to General.
        '''</summary>
        Friend ReadOnly Property OptionNode1() As String
            Get
                Return ResourceManager.GetString("OptionNode1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Integrations.
        '''</summary>
        Friend ReadOnly Property OptionNode10() As String
            Get
                Return ResourceManager.GetString("OptionNode10", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tasks.
        '''</summary>
        Friend ReadOnly Property OptionNode2() As String
            Get
                Return ResourceManager.GetString("OptionNode2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Profiles.
        '''</summary>
        Friend ReadOnly Property OptionNode3() As String
            Get
                Return ResourceManager.GetString("OptionNode3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Check-in/Check-out.
        '''</summary>
        Friend ReadOnly Property OptionNode4() As String
            Get
                Return ResourceManager.GetString("OptionNode4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Others.
        '''</summary>
        Friend ReadOnly Property OptionNode5() As String
            Get
                Return ResourceManager.GetString("OptionNode5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Import.
        '''</summary>
        Friend ReadOnly Property OptionNode6() As String
            Get
                Return ResourceManager.GetString("OptionNode6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alerts.
        '''</summary>
        Friend ReadOnly Property OptionNode7() As String
            Get
                Return ResourceManager.GetString("OptionNode7", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alerts and notifications.
        '''</summary>
        Friend ReadOnly Property OptionNode7A() As String
            Get
                Return ResourceManager.GetString("OptionNode7A", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shares.
        '''</summary>
        Friend ReadOnly Property OptionNode8() As String
            Get
                Return ResourceManager.GetString("OptionNode8", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Workflow.
        '''</summary>
        Friend ReadOnly Property OptionNode9() As String
            Get
                Return ResourceManager.GetString("OptionNode9", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ownership override.
        '''</summary>
        Friend ReadOnly Property OwnershipOverride() As String
            Get
                Return ResourceManager.GetString("OwnershipOverride", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page.
        '''</summary>
        Friend ReadOnly Property Page_cap() As String
            Get
                Return ResourceManager.GetString("Page_cap", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The document has been changed. What do you want to do with the changes?.
        '''</summary>
        Friend ReadOnly Property PDFEditor_Changes() As String
            Get
                Return ResourceManager.GetString("PDFEditor_Changes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Customize....
        '''</summary>
        Friend ReadOnly Property PDFEditor_Customize() As String
            Get
                Return ResourceManager.GetString("PDFEditor_Customize", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Description.
        '''</summary>
        Friend ReadOnly Property PDFEditor_DocDesc() As String
            Get
                Return ResourceManager.GetString("PDFEditor_DocDesc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Profile.
        '''</summary>
        Friend ReadOnly Property PDFEditor_DocProfile() As String
            Get
                Return ResourceManager.GetString("PDFEditor_DocProfile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dynamic.
        '''</summary>
        Friend ReadOnly Property PDFEditor_Dyanamic() As String
            Get
                Return ResourceManager.GetString("PDFEditor_Dyanamic", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to File properties.
        '''</summary>
        Friend ReadOnly Property PDFEditor_FileProp() As String
            Get
                Return ResourceManager.GetString("PDFEditor_FileProp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The document has not been changed. What do you want to do?.
        '''</summary>
        Friend ReadOnly Property PDFEditor_NoChanges() As String
            Get
                Return ResourceManager.GetString("PDFEditor_NoChanges", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Object properties.
        '''</summary>
        Friend ReadOnly Property PDFEditor_ObjProp() As String
            Get
                Return ResourceManager.GetString("PDFEditor_ObjProp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page.
        '''</summary>
        Friend ReadOnly Property PDFEditor_page() As String
            Get
                Return ResourceManager.GetString("PDFEditor_page", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save.
        '''</summary>
        Friend ReadOnly Property pdfeditor_SavebuttonCap() As String
            Get
                Return ResourceManager.GetString("pdfeditor_SavebuttonCap", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Static.
        '''</summary>
        Friend ReadOnly Property PDFEditor_Static() As String
            Get
                Return ResourceManager.GetString("PDFEditor_Static", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save As.
        '''</summary>
        Friend ReadOnly Property PDFviewer_SaveAs() As String
            Get
                Return ResourceManager.GetString("PDFviewer_SaveAs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The document is signed and the signature is valid..
        '''</summary>
        Friend ReadOnly Property PDFViewer_strstatus1() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The document has been changed since it was signed..
        '''</summary>
        Friend ReadOnly Property PDFViewer_strstatus2() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The signature could not be verified..
        '''</summary>
        Friend ReadOnly Property PDFViewer_strstatus3() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to At least one signature has problems..
        '''</summary>
        Friend ReadOnly Property PDFViewer_strstatus4() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The document is not signed..
        '''</summary>
        Friend ReadOnly Property PDFViewer_strstatus5() As String
            Get
                Return ResourceManager.GetString("PDFViewer_strstatus5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property plus_circle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("plus_circle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property plusgreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("plusgreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Previous() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Previous", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ID.
        '''</summary>
        Friend ReadOnly Property Profile_Cap_ID() As String
            Get
                Return ResourceManager.GetString("Profile_Cap_ID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Profile Name.
        '''</summary>
        Friend ReadOnly Property Profile_Cap_Name() As String
            Get
                Return ResourceManager.GetString("Profile_Cap_Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Email.
        '''</summary>
        Friend ReadOnly Property Profile_Email() As String
            Get
                Return ResourceManager.GetString("Profile_Email", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Profile.
        '''</summary>
        Friend ReadOnly Property Profile_Hint() As String
            Get
                Return ResourceManager.GetString("Profile_Hint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Profile.
        '''</summary>
        Friend ReadOnly Property Profile_Text() As String
            Get
                Return ResourceManager.GetString("Profile_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CC.
        '''</summary>
        Friend ReadOnly Property Prop_CC() As String
            Get
                Return ResourceManager.GetString("Prop_CC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to From Email.
        '''</summary>
        Friend ReadOnly Property Prop_FromEmail() As String
            Get
                Return ResourceManager.GetString("Prop_FromEmail", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to From Name.
        '''</summary>
        Friend ReadOnly Property Prop_FromName() As String
            Get
                Return ResourceManager.GetString("Prop_FromName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Received.
        '''</summary>
        Friend ReadOnly Property Prop_Received() As String
            Get
                Return ResourceManager.GetString("Prop_Received", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Subject.
        '''</summary>
        Friend ReadOnly Property Prop_Subject() As String
            Get
                Return ResourceManager.GetString("Prop_Subject", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to To.
        '''</summary>
        Friend ReadOnly Property Prop_to() As String
            Get
                Return ResourceManager.GetString("Prop_to", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value.
        '''</summary>
        Friend ReadOnly Property Property_Value() As String
            Get
                Return ResourceManager.GetString("Property_Value", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Width.
        '''</summary>
        Friend ReadOnly Property rep_width() As String
            Get
                Return ResourceManager.GetString("rep_width", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Undo check-out.
        '''</summary>
        Friend ReadOnly Property Rights_UndoCheckout() As String
            Get
                Return ResourceManager.GetString("Rights_UndoCheckout", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SAVE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SAVE", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A2.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_A2() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_A2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A3.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_A3() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_A3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A4.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_A4() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_A4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A5.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_A5() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_A5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to B4.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_B4() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_B4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to B5.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_B5() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_B5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to B6.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_B6() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_B6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to US Executive.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_US_Exec() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_US_Exec", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to US Ledger.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_US_Ledger() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_US_Ledger", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to US Legal.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_US_legal() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_US_legal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to US Letter.
        '''</summary>
        Friend ReadOnly Property Scanner_PaperSize_US_ltr() As String
            Get
                Return ResourceManager.GetString("Scanner_PaperSize_US_ltr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property search() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("search", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;Any&gt;.
        '''</summary>
        Friend ReadOnly Property Search_Any() As String
            Get
                Return ResourceManager.GetString("Search_Any", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to At least.
        '''</summary>
        Friend ReadOnly Property Search_AtLeast() As String
            Get
                Return ResourceManager.GetString("Search_AtLeast", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to All.
        '''</summary>
        Friend ReadOnly Property Search_CheckOut_All() As String
            Get
                Return ResourceManager.GetString("Search_CheckOut_All", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to AND.
        '''</summary>
        Friend ReadOnly Property Search_Cond_AND() As String
            Get
                Return ResourceManager.GetString("Search_Cond_AND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to OR.
        '''</summary>
        Friend ReadOnly Property Search_Cond_OR() As String
            Get
                Return ResourceManager.GetString("Search_Cond_OR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CONTAINS.
        '''</summary>
        Friend ReadOnly Property Search_Crit_CONTAINS() As String
            Get
                Return ResourceManager.GetString("Search_Crit_CONTAINS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to =.
        '''</summary>
        Friend ReadOnly Property Search_Crit_Eq() As String
            Get
                Return ResourceManager.GetString("Search_Crit_Eq", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &gt;.
        '''</summary>
        Friend ReadOnly Property Search_Crit_GT() As String
            Get
                Return ResourceManager.GetString("Search_Crit_GT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to IS.
        '''</summary>
        Friend ReadOnly Property Search_Crit_IS() As String
            Get
                Return ResourceManager.GetString("Search_Crit_IS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;.
        '''</summary>
        Friend ReadOnly Property Search_Crit_LT() As String
            Get
                Return ResourceManager.GetString("Search_Crit_LT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Condition.
        '''</summary>
        Friend ReadOnly Property Search_GVProf_CONDITION_Cap() As String
            Get
                Return ResourceManager.GetString("Search_GVProf_CONDITION_Cap", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Criteria.
        '''</summary>
        Friend ReadOnly Property Search_GVProf_CRITERIA_Cap() As String
            Get
                Return ResourceManager.GetString("Search_GVProf_CRITERIA_Cap", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Index Name.
        '''</summary>
        Friend ReadOnly Property Search_GVProf_INDEXNAME_Cap() As String
            Get
                Return ResourceManager.GetString("Search_GVProf_INDEXNAME_Cap", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Index Value.
        '''</summary>
        Friend ReadOnly Property Search_GVProf_INDEXVAL_Cap() As String
            Get
                Return ResourceManager.GetString("Search_GVProf_INDEXVAL_Cap", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to IN.
        '''</summary>
        Friend ReadOnly Property Search_IN() As String
            Get
                Return ResourceManager.GetString("Search_IN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last month.
        '''</summary>
        Friend ReadOnly Property Search_Lastmonth() As String
            Get
                Return ResourceManager.GetString("Search_Lastmonth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last week.
        '''</summary>
        Friend ReadOnly Property Search_Lastweek() As String
            Get
                Return ResourceManager.GetString("Search_Lastweek", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last year.
        '''</summary>
        Friend ReadOnly Property Search_Lastyear() As String
            Get
                Return ResourceManager.GetString("Search_Lastyear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Next month.
        '''</summary>
        Friend ReadOnly Property Search_Nextmonth() As String
            Get
                Return ResourceManager.GetString("Search_Nextmonth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Next week.
        '''</summary>
        Friend ReadOnly Property Search_Nextweek() As String
            Get
                Return ResourceManager.GetString("Search_Nextweek", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Next year.
        '''</summary>
        Friend ReadOnly Property Search_Nextyear() As String
            Get
                Return ResourceManager.GetString("Search_Nextyear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This month.
        '''</summary>
        Friend ReadOnly Property Search_Thismonth() As String
            Get
                Return ResourceManager.GetString("Search_Thismonth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This week.
        '''</summary>
        Friend ReadOnly Property Search_Thisweek() As String
            Get
                Return ResourceManager.GetString("Search_Thisweek", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This year.
        '''</summary>
        Friend ReadOnly Property Search_Thisyear() As String
            Get
                Return ResourceManager.GetString("Search_Thisyear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Today.
        '''</summary>
        Friend ReadOnly Property Search_Today() As String
            Get
                Return ResourceManager.GetString("Search_Today", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tomorrow.
        '''</summary>
        Friend ReadOnly Property Search_Tomorrow() As String
            Get
                Return ResourceManager.GetString("Search_Tomorrow", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Yesterday.
        '''</summary>
        Friend ReadOnly Property Search_Yesterday() As String
            Get
                Return ResourceManager.GetString("Search_Yesterday", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ID.
        '''</summary>
        Friend ReadOnly Property Section_Cap_ID() As String
            Get
                Return ResourceManager.GetString("Section_Cap_ID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Section Name.
        '''</summary>
        Friend ReadOnly Property Section_Cap_Name() As String
            Get
                Return ResourceManager.GetString("Section_Cap_Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Security template.
        '''</summary>
        Friend ReadOnly Property Security_Text() As String
            Get
                Return ResourceManager.GetString("Security_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select a template.
        '''</summary>
        Friend ReadOnly Property Select_Template() As String
            Get
                Return ResourceManager.GetString("Select_Template", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property shape_group() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("shape_group", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Empty.
        '''</summary>
        Friend ReadOnly Property strEmpty() As String
            Get
                Return ResourceManager.GetString("strEmpty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document.
        '''</summary>
        Friend ReadOnly Property TaskEvent_AssDocument() As String
            Get
                Return ResourceManager.GetString("TaskEvent_AssDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document '{0}' attached by {1}.
        '''</summary>
        Friend ReadOnly Property TaskEvent_AttachDoc() As String
            Get
                Return ResourceManager.GetString("TaskEvent_AttachDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to attached.
        '''</summary>
        Friend ReadOnly Property TaskEvent_attached() As String
            Get
                Return ResourceManager.GetString("TaskEvent_attached", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Due date changed to {0} by {1}.
        '''</summary>
        Friend ReadOnly Property TaskEvent_DueDtChangedTOBY() As String
            Get
                Return ResourceManager.GetString("TaskEvent_DueDtChangedTOBY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to forwarded the task to.
        '''</summary>
        Friend ReadOnly Property TaskEvent_ForwardedTo() As String
            Get
                Return ResourceManager.GetString("TaskEvent_ForwardedTo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Marked as done.
        '''</summary>
        Friend ReadOnly Property TaskEvent_MarkDone() As String
            Get
                Return ResourceManager.GetString("TaskEvent_MarkDone", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Marked as done by.
        '''</summary>
        Friend ReadOnly Property TaskEvent_MarkDoneBy() As String
            Get
                Return ResourceManager.GetString("TaskEvent_MarkDoneBy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Marked as pending.
        '''</summary>
        Friend ReadOnly Property TaskEvent_MarkPending() As String
            Get
                Return ResourceManager.GetString("TaskEvent_MarkPending", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Marked as pending by.
        '''</summary>
        Friend ReadOnly Property TaskEvent_MarkPendingBy() As String
            Get
                Return ResourceManager.GetString("TaskEvent_MarkPendingBy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Priority changed from high to normal.
        '''</summary>
        Friend ReadOnly Property TaskEvent_Priority_High2Normal() As String
            Get
                Return ResourceManager.GetString("TaskEvent_Priority_High2Normal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Priority changed from normal to high.
        '''</summary>
        Friend ReadOnly Property TaskEvent_Priority_Normal2High() As String
            Get
                Return ResourceManager.GetString("TaskEvent_Priority_Normal2High", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to removed.
        '''</summary>
        Friend ReadOnly Property TaskEvent_removed() As String
            Get
                Return ResourceManager.GetString("TaskEvent_removed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Title changed.
        '''</summary>
        Friend ReadOnly Property TaskEvent_TitleChanged() As String
            Get
                Return ResourceManager.GetString("TaskEvent_TitleChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Title changed by.
        '''</summary>
        Friend ReadOnly Property TaskEvent_TitleChangedBy() As String
            Get
                Return ResourceManager.GetString("TaskEvent_TitleChangedBy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to with the note:.
        '''</summary>
        Friend ReadOnly Property TaskEvent_WithNote() As String
            Get
                Return ResourceManager.GetString("TaskEvent_WithNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to without a note.
        '''</summary>
        Friend ReadOnly Property TaskEvent_WithoutNote() As String
            Get
                Return ResourceManager.GetString("TaskEvent_WithoutNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Thumbnails.
        '''</summary>
        Friend ReadOnly Property Thumbnail_Text() As String
            Get
                Return ResourceManager.GetString("Thumbnail_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Original file.
        '''</summary>
        Friend ReadOnly Property Version_Original_File() As String
            Get
                Return ResourceManager.GetString("Version_Original_File", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edit.
        '''</summary>
        Friend ReadOnly Property Viewer_EditDV() As String
            Get
                Return ResourceManager.GetString("Viewer_EditDV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Check out and edit the document.
        '''</summary>
        Friend ReadOnly Property Viewer_EditDV_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_EditDV_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show the document's description.
        '''</summary>
        Friend ReadOnly Property Viewer_Right_Discription_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Discription_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show the document's notes.
        '''</summary>
        Friend ReadOnly Property Viewer_Right_Note_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Note_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show the document's profile.
        '''</summary>
        Friend ReadOnly Property Viewer_Right_Profile_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Profile_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show the document's signatures.
        '''</summary>
        Friend ReadOnly Property Viewer_Right_Sign_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Sign_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show the page thumbnails.
        '''</summary>
        Friend ReadOnly Property Viewer_Right_Thumb_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_Right_Thumb_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Right panel.
        '''</summary>
        Friend ReadOnly Property Viewer_RightPanel() As String
            Get
                Return ResourceManager.GetString("Viewer_RightPanel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show or hide the right panel.
        '''</summary>
        Friend ReadOnly Property Viewer_RightPanel_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_RightPanel_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save a copy of the document.
        '''</summary>
        Friend ReadOnly Property Viewer_SaveAs_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveAs_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save copy to local computer.
        '''</summary>
        Friend ReadOnly Property Viewer_SaveCopyToLocalComputer() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveCopyToLocalComputer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save a copy of the document on this computer.
        '''</summary>
        Friend ReadOnly Property Viewer_SaveCopyToLocalComputer_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveCopyToLocalComputer_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save copy to repository.
        '''</summary>
        Friend ReadOnly Property Viewer_SaveCopyToMelranex() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveCopyToMelranex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save a copy of the document into the repository.
        '''</summary>
        Friend ReadOnly Property Viewer_SaveCopyToMelranex_Tip() As String
            Get
                Return ResourceManager.GetString("Viewer_SaveCopyToMelranex_Tip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Signatures.
        '''</summary>
        Friend ReadOnly Property Viewer_Signatures() As String
            Get
                Return ResourceManager.GetString("Viewer_Signatures", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Local watch folders.
        '''</summary>
        Friend ReadOnly Property Watch_LCF() As String
            Get
                Return ResourceManager.GetString("Watch_LCF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Server watch folders.
        '''</summary>
        Friend ReadOnly Property Watch_SWF() As String
            Get
                Return ResourceManager.GetString("Watch_SWF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Surrender ownership.
        '''</summary>
        Friend ReadOnly Property WF_SurrenderOwnership() As String
            Get
                Return ResourceManager.GetString("WF_SurrenderOwnership", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Take ownership.
        '''</summary>
        Friend ReadOnly Property WF_Takeownership() As String
            Get
                Return ResourceManager.GetString("WF_Takeownership", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This workflow step is locked by {0}..
        '''</summary>
        Friend ReadOnly Property WFLockmsg() As String
            Get
                Return ResourceManager.GetString("WFLockmsg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to You have taken ownership of this workflow step..
        '''</summary>
        Friend ReadOnly Property WFTakeOSmsg() As String
            Get
                Return ResourceManager.GetString("WFTakeOSmsg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to You have surrendered ownership of this workflow step..
        '''</summary>
        Friend ReadOnly Property WFTakeOSmsgSurrender() As String
            Get
                Return ResourceManager.GetString("WFTakeOSmsgSurrender", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last viewed by {0}..
        '''</summary>
        Friend ReadOnly Property WFViewmsg() As String
            Get
                Return ResourceManager.GetString("WFViewmsg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to System Volume Information.
        '''</summary>
        Friend ReadOnly Property Windows_SVI() As String
            Get
                Return ResourceManager.GetString("Windows_SVI", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
