Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The program's strings and images (My.Resources), read from Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Server_Application.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property App_No() As String
            Get
                Return ResourceManager.GetString("App_No", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property App_PleaseWait() As String
            Get
                Return ResourceManager.GetString("App_PleaseWait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property App_Processing() As String
            Get
                Return ResourceManager.GetString("App_Processing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property App_Yes() As String
            Get
                Return ResourceManager.GetString("App_Yes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Cabinet() As String
            Get
                Return ResourceManager.GetString("Cabinet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Cap_Location() As String
            Get
                Return ResourceManager.GetString("Cap_Location", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Cap_Name() As String
            Get
                Return ResourceManager.GetString("Cap_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Cap_Rights_NewFolder() As String
            Get
                Return ResourceManager.GetString("Cap_Rights_NewFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Cap_Rights_Newfile() As String
            Get
                Return ResourceManager.GetString("Cap_Rights_Newfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Cap_Rights_Read() As String
            Get
                Return ResourceManager.GetString("Cap_Rights_Read", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Cap_Users() As String
            Get
                Return ResourceManager.GetString("Cap_Users", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChkCreate_PublicLink() As String
            Get
                Return ResourceManager.GetString("ChkCreate_PublicLink", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DVEmailJOb() As String
            Get
                Return ResourceManager.GetString("DVEmailJOb", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DVSB_LogOff() As String
            Get
                Return ResourceManager.GetString("DVSB_LogOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EFormActive() As String
            Get
                Return ResourceManager.GetString("EFormActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EFormDesc() As String
            Get
                Return ResourceManager.GetString("EFormDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EFormModifiedDate() As String
            Get
                Return ResourceManager.GetString("EFormModifiedDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EFormName() As String
            Get
                Return ResourceManager.GetString("EFormName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EFormVersion() As String
            Get
                Return ResourceManager.GetString("EFormVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EFromCreatedDate() As String
            Get
                Return ResourceManager.GetString("EFromCreatedDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EmailCapture_EmailProfile() As String
            Get
                Return ResourceManager.GetString("EmailCapture_EmailProfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportFileName() As String
            Get
                Return ResourceManager.GetString("ExportFileName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilesAdded() As String
            Get
                Return ResourceManager.GetString("FilesAdded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridCap_JobName() As String
            Get
                Return ResourceManager.GetString("GridCap_JobName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridCap_Last_Run() As String
            Get
                Return ResourceManager.GetString("GridCap_Last_Run", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridCap_Next_Run() As String
            Get
                Return ResourceManager.GetString("GridCap_Next_Run", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridCap_RunAt() As String
            Get
                Return ResourceManager.GetString("GridCap_RunAt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridCap_Status() As String
            Get
                Return ResourceManager.GetString("GridCap_Status", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Grid_Cap_LogonAs() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_LogonAs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Grid_Cap_Status() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_Status", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Grid_Cap_UserName() As String
            Get
                Return ResourceManager.GetString("Grid_Cap_UserName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NewFilesAddedbyCabinet() As String
            Get
                Return ResourceManager.GetString("NewFilesAddedbyCabinet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NewFilesaddedbyUser() As String
            Get
                Return ResourceManager.GetString("NewFilesaddedbyUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Profile() As String
            Get
                Return ResourceManager.GetString("Profile", resourceCulture)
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

        Friend ReadOnly Property ServiceStatus_Running() As String
            Get
                Return ResourceManager.GetString("ServiceStatus_Running", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServiceStatus_Stopped() As String
            Get
                Return ResourceManager.GetString("ServiceStatus_Stopped", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SubTotal() As String
            Get
                Return ResourceManager.GetString("SubTotal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title_All() As String
            Get
                Return ResourceManager.GetString("Title_All", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title_CreateIndex() As String
            Get
                Return ResourceManager.GetString("Title_CreateIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title_EditGroup() As String
            Get
                Return ResourceManager.GetString("Title_EditGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title_EditIndex() As String
            Get
                Return ResourceManager.GetString("Title_EditIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title_EditUser() As String
            Get
                Return ResourceManager.GetString("Title_EditUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title_ExtEditUser() As String
            Get
                Return ResourceManager.GetString("Title_ExtEditUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title_Report_Count() As String
            Get
                Return ResourceManager.GetString("Title_Report_Count", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title_SrNo() As String
            Get
                Return ResourceManager.GetString("Title_SrNo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TotalFiles() As String
            Get
                Return ResourceManager.GetString("TotalFiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TotalFilesbyProfile() As String
            Get
                Return ResourceManager.GetString("TotalFilesbyProfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Workflow() As String
            Get
                Return ResourceManager.GetString("Workflow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_Attachments() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_Attachments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_Bcc() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_Bcc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_Body() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_Body", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_Cc() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_Cc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_Date() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_Date", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_JobName() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_JobName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_LastRunDate() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_LastRunDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_Message() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_Message", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_Owner() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_Owner", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_RunAt() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_RunAt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_Subject() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_Subject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAutoEmail_To() As String
            Get
                Return ResourceManager.GetString("frmAutoEmail_To", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmChngPswd_Email_Subject() As String
            Get
                Return ResourceManager.GetString("frmChngPswd_Email_Subject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmChngPswd_Email_body() As String
            Get
                Return ResourceManager.GetString("frmChngPswd_Email_body", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmChngPswd_Email_footer() As String
            Get
                Return ResourceManager.GetString("frmChngPswd_Email_footer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_AM() As String
            Get
                Return ResourceManager.GetString("frmServer_AM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_PM() As String
            Get
                Return ResourceManager.GetString("frmServer_PM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_every() As String
            Get
                Return ResourceManager.GetString("frmServer_every", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_everyday() As String
            Get
                Return ResourceManager.GetString("frmServer_everyday", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvEmailCapture_Enabled() As String
            Get
                Return ResourceManager.GetString("frmServer_gvEmailCapture_Enabled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvServices_ColName_Cap() As String
            Get
                Return ResourceManager.GetString("frmServer_gvServices_ColName_Cap", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvUsers_Col_EMAIL_Cap() As String
            Get
                Return ResourceManager.GetString("frmServer_gvUsers_Col_EMAIL_Cap", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvUsers_Col_FULLNAME_Cap() As String
            Get
                Return ResourceManager.GetString("frmServer_gvUsers_Col_FULLNAME_Cap", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvUsers_Col_USERNAME_Cap() As String
            Get
                Return ResourceManager.GetString("frmServer_gvUsers_Col_USERNAME_Cap", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvemailCapture_Description() As String
            Get
                Return ResourceManager.GetString("frmServer_gvemailCapture_Description", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvemailCapture_Name() As String
            Get
                Return ResourceManager.GetString("frmServer_gvemailCapture_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_gvemailCapture_Type() As String
            Get
                Return ResourceManager.GetString("frmServer_gvemailCapture_Type", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_ofeverymonth() As String
            Get
                Return ResourceManager.GetString("frmServer_ofeverymonth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_onDay() As String
            Get
                Return ResourceManager.GetString("frmServer_onDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_popLogOutIn_Caption() As String
            Get
                Return ResourceManager.GetString("frmServer_popLogOutIn_Caption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmServer_popLogOutIn_Caption_LogIn() As String
            Get
                Return ResourceManager.GetString("frmServer_popLogOutIn_Caption_LogIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmUserLog_UserName() As String
            Get
                Return ResourceManager.GetString("frmUserLog_UserName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmUser_txtPwd_Text() As String
            Get
                Return ResourceManager.GetString("frmUser_txtPwd_Text", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmserver_ofeveryweek() As String
            Get
                Return ResourceManager.GetString("frmserver_ofeveryweek", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rpt_UserDesc() As String
            Get
                Return ResourceManager.GetString("rpt_UserDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rpt_groupName() As String
            Get
                Return ResourceManager.GetString("rpt_groupName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DVBackground() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DVBackground", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
