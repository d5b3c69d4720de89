Imports DevExpress.XtraEditors

Partial Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnUpdateProtocol As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtExtension As TextEdit
    Friend WithEvents LabelControl25 As LabelControl
    Friend WithEvents tpIntegrations As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GroupControl7 As GroupControl
    Friend WithEvents executablePath As ButtonEdit
    Friend WithEvents LabelControl27 As LabelControl
    Friend WithEvents cmbDocApp As ComboBoxEdit
    Friend WithEvents LabelControl26 As LabelControl
    Friend WithEvents GroupControl4 As GroupControl
    Friend WithEvents chkEnableAdobeR As CheckEdit
    Friend WithEvents grpMSOfficePlugins As GroupControl
    Friend WithEvents chkWord As CheckEdit
    Friend WithEvents chkOutlook As CheckEdit
    Friend WithEvents chkPowerpoint As CheckEdit
    Friend WithEvents chkExcel As CheckEdit
    Friend WithEvents grpSmartSearch As GroupControl
    Friend WithEvents LabelControl18 As LabelControl
    Friend WithEvents cmbKey As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPlus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents leBaseKey As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents chkIntegrateMSOffice As DevExpress.XtraEditors.CheckEdit

    Public Sub New(Optional ByVal DefaultTab As String = "")
        blnCallEvent = True
        dsUserGroup = New DataSet()
        blndelchkpath = False
        blndeltmpfldr = False
        blnCheckout = False
        dtskin = New DataTable()
        dsLWF = New DataSet()
        blnRequireStartMonitor = False
        dsAlerts = New DataSet()
        repcmbType = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        repAlertname = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        blnEdit = False
        If DefaultTab = "" Then
            DefaultTab = My.Resources.OptionNode1
        End If
        Me.DefaultTab = DefaultTab
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        For Each tn In trvOptions.Nodes
            ' The page a node opens (trvOptions_Click reads the tag): its designer name in capitals.
            tn.Tag = tn(0).ToString.ToUpper(Cl_En)
            Select Case tn(0).ToString.ToUpper(Cl_En)
                Case "GENERAL"
                    tn(0) = My.Resources.OptionNode1
                Case "TASKS"
                    tn(0) = My.Resources.OptionNode2
                Case "PROFILES"
                    tn(0) = My.Resources.OptionNode3
                Case "CHECKIN/OUT"
                    tn(0) = My.Resources.OptionNode4
                Case "OTHERS"
                    tn(0) = My.Resources.OptionNode5
                Case "IMPORT"
                    tn(0) = My.Resources.OptionNode6
                Case "ALERTS"
                    tn(0) = My.Resources.OptionNode7
                Case "SHARES"
                    tn(0) = My.Resources.OptionNode8
                Case "WORKFLOW"
                    tn(0) = My.Resources.OptionNode9
                Case "INTEGRATIONS"
                    tn(0) = My.Resources.OptionNode10
            End Select
        Next
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Friend WithEvents trvOptions As DevExpress.XtraTreeList.TreeList
    Friend WithEvents trvColOptions As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents pnlTitle As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblIcon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSelectedBar As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tcOptions As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpGroupUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpTask As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpProfileProp As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpCheckInOut As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpOthers As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tcProfileProp As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tcGroupUser As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents grpCheckOut As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpCheckIn As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkOpenFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkInclFlder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowDlg As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDelFilesChkFold As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNewVer As DevExpress.XtraEditors.CheckEdit
End Class
