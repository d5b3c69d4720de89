<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTempForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTempForm))
        Me.defLookFeelLogin = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.cmdImport = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup()
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton()
        Me.HyperLinkEdit1 = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.chkAlertOCR = New DevExpress.XtraEditors.CheckEdit()
        Me.txtTO = New DevExpress.XtraEditors.MemoEdit()
        Me.chkAlertResetPwd = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlertServiceDown = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtExpDocCount = New DevExpress.XtraEditors.TextEdit()
        Me.chkAlertExport = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlertOptimize = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlertSchdBkpFailure = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlertSchdBkp = New DevExpress.XtraEditors.CheckEdit()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.LayoutView1 = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.LayoutViewCard1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckEdit5 = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEnabledSSL = New DevExpress.XtraEditors.CheckEdit()
        Me.btnUseDefault = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTest = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSenderEmailAddress = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPwd = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPortNo = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSMTPName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton11 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton10 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton7 = New DevExpress.XtraEditors.SimpleButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.lstIcon = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.SimpleButton8 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton9 = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl()
        Me.SimpleButton14 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRedSize = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl6 = New DevExpress.XtraEditors.PanelControl()
        Me.SimpleButton13 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton12 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnProfprop = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlView = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.DvListExportas1 = New dvListExportAs.dvListExportas()
        Me.SimpleButton15 = New DevExpress.XtraEditors.SimpleButton()
        Me.lkpProfile = New DevExpress.XtraEditors.LookUpEdit()
        Me.gdView = New DevExpress.XtraGrid.GridControl()
        Me.gvView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.imglstMain = New DevExpress.Utils.ImageCollection(Me.components)
        Me.XtraTreeListBlending1 = New DevExpress.XtraTreeList.Blending.XtraTreeListBlending()
        Me.TreeList1 = New DevExpress.XtraTreeList.TreeList()
        Me.LkpSearch = New DevExpress.XtraEditors.LookUpEdit()
        Me.LkpSearchFolder = New DevExpress.XtraEditors.LookUpEdit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HyperLinkEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertResetPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertServiceDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExpDocCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertOptimize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertSchdBkpFailure.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertSchdBkp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnabledSSL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSenderEmailAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPortNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSMTPName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlView.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.lkpProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LkpSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LkpSearchFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'defLookFeelLogin
        '
        Me.defLookFeelLogin.LookAndFeel.SkinName = "iMaginary"
        '
        'cmdImport
        '
        resources.ApplyResources(Me.cmdImport, "cmdImport")
        Me.cmdImport.Name = "cmdImport"
        '
        'SimpleButton1
        '
        resources.ApplyResources(Me.SimpleButton1, "SimpleButton1")
        Me.SimpleButton1.Name = "SimpleButton1"
        '
        'SimpleButton2
        '
        resources.ApplyResources(Me.SimpleButton2, "SimpleButton2")
        Me.SimpleButton2.Name = "SimpleButton2"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'SimpleButton3
        '
        resources.ApplyResources(Me.SimpleButton3, "SimpleButton3")
        Me.SimpleButton3.Name = "SimpleButton3"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.rdoOption)
        Me.PanelControl1.Controls.Add(Me.SimpleButton6)
        Me.PanelControl1.Controls.Add(Me.HyperLinkEdit1)
        Me.PanelControl1.Controls.Add(Me.LabelControl8)
        Me.PanelControl1.Controls.Add(Me.chkAlertOCR)
        Me.PanelControl1.Controls.Add(Me.txtTO)
        Me.PanelControl1.Controls.Add(Me.chkAlertResetPwd)
        Me.PanelControl1.Controls.Add(Me.chkAlertServiceDown)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.txtExpDocCount)
        Me.PanelControl1.Controls.Add(Me.chkAlertExport)
        Me.PanelControl1.Controls.Add(Me.chkAlertOptimize)
        Me.PanelControl1.Controls.Add(Me.chkAlertSchdBkpFailure)
        Me.PanelControl1.Controls.Add(Me.chkAlertSchdBkp)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'rdoOption
        '
        resources.ApplyResources(Me.rdoOption, "rdoOption")
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items"), resources.GetString("rdoOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items2"), resources.GetString("rdoOption.Properties.Items3"))})
        '
        'SimpleButton6
        '
        resources.ApplyResources(Me.SimpleButton6, "SimpleButton6")
        Me.SimpleButton6.Name = "SimpleButton6"
        '
        'HyperLinkEdit1
        '
        resources.ApplyResources(Me.HyperLinkEdit1, "HyperLinkEdit1")
        Me.HyperLinkEdit1.Name = "HyperLinkEdit1"
        Me.HyperLinkEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HyperLinkEdit1.Properties.Appearance.Font = CType(resources.GetObject("HyperLinkEdit1.Properties.Appearance.Font"), System.Drawing.Font)
        Me.HyperLinkEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.HyperLinkEdit1.Properties.Appearance.Options.UseFont = True
        Me.HyperLinkEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'LabelControl8
        '
        resources.ApplyResources(Me.LabelControl8, "LabelControl8")
        Me.LabelControl8.Name = "LabelControl8"
        '
        'chkAlertOCR
        '
        resources.ApplyResources(Me.chkAlertOCR, "chkAlertOCR")
        Me.chkAlertOCR.Name = "chkAlertOCR"
        Me.chkAlertOCR.Properties.Caption = resources.GetString("chkAlertOCR.Properties.Caption")
        '
        'txtTO
        '
        resources.ApplyResources(Me.txtTO, "txtTO")
        Me.txtTO.Name = "txtTO"
        '
        'chkAlertResetPwd
        '
        resources.ApplyResources(Me.chkAlertResetPwd, "chkAlertResetPwd")
        Me.chkAlertResetPwd.Name = "chkAlertResetPwd"
        Me.chkAlertResetPwd.Properties.Appearance.Font = CType(resources.GetObject("chkAlertResetPwd.Properties.Appearance.Font"), System.Drawing.Font)
        Me.chkAlertResetPwd.Properties.Appearance.Options.UseFont = True
        Me.chkAlertResetPwd.Properties.Caption = resources.GetString("chkAlertResetPwd.Properties.Caption")
        '
        'chkAlertServiceDown
        '
        resources.ApplyResources(Me.chkAlertServiceDown, "chkAlertServiceDown")
        Me.chkAlertServiceDown.Name = "chkAlertServiceDown"
        Me.chkAlertServiceDown.Properties.Appearance.Font = CType(resources.GetObject("chkAlertServiceDown.Properties.Appearance.Font"), System.Drawing.Font)
        Me.chkAlertServiceDown.Properties.Appearance.Options.UseFont = True
        Me.chkAlertServiceDown.Properties.Caption = resources.GetString("chkAlertServiceDown.Properties.Caption")
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'txtExpDocCount
        '
        resources.ApplyResources(Me.txtExpDocCount, "txtExpDocCount")
        Me.txtExpDocCount.Name = "txtExpDocCount"
        '
        'chkAlertExport
        '
        resources.ApplyResources(Me.chkAlertExport, "chkAlertExport")
        Me.chkAlertExport.Name = "chkAlertExport"
        Me.chkAlertExport.Properties.Appearance.Font = CType(resources.GetObject("chkAlertExport.Properties.Appearance.Font"), System.Drawing.Font)
        Me.chkAlertExport.Properties.Appearance.Options.UseFont = True
        Me.chkAlertExport.Properties.Caption = resources.GetString("chkAlertExport.Properties.Caption")
        '
        'chkAlertOptimize
        '
        resources.ApplyResources(Me.chkAlertOptimize, "chkAlertOptimize")
        Me.chkAlertOptimize.Name = "chkAlertOptimize"
        Me.chkAlertOptimize.Properties.Appearance.Font = CType(resources.GetObject("chkAlertOptimize.Properties.Appearance.Font"), System.Drawing.Font)
        Me.chkAlertOptimize.Properties.Appearance.Options.UseFont = True
        Me.chkAlertOptimize.Properties.Caption = resources.GetString("chkAlertOptimize.Properties.Caption")
        '
        'chkAlertSchdBkpFailure
        '
        resources.ApplyResources(Me.chkAlertSchdBkpFailure, "chkAlertSchdBkpFailure")
        Me.chkAlertSchdBkpFailure.Name = "chkAlertSchdBkpFailure"
        Me.chkAlertSchdBkpFailure.Properties.Caption = resources.GetString("chkAlertSchdBkpFailure.Properties.Caption")
        '
        'chkAlertSchdBkp
        '
        resources.ApplyResources(Me.chkAlertSchdBkp, "chkAlertSchdBkp")
        Me.chkAlertSchdBkp.Name = "chkAlertSchdBkp"
        Me.chkAlertSchdBkp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAlertSchdBkp.Properties.Appearance.Font = CType(resources.GetObject("chkAlertSchdBkp.Properties.Appearance.Font"), System.Drawing.Font)
        Me.chkAlertSchdBkp.Properties.Appearance.Options.UseBackColor = True
        Me.chkAlertSchdBkp.Properties.Appearance.Options.UseFont = True
        Me.chkAlertSchdBkp.Properties.Caption = resources.GetString("chkAlertSchdBkp.Properties.Caption")
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Controls.Add(Me.GridControl1)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        '
        'GridControl1
        '
        resources.ApplyResources(Me.GridControl1, "GridControl1")
        Me.GridControl1.MainView = Me.LayoutView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.LayoutView1})
        '
        'LayoutView1
        '
        Me.LayoutView1.ActiveFilterEnabled = False
        Me.LayoutView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LayoutView1.CardMinSize = New System.Drawing.Size(20, 20)
        Me.LayoutView1.DetailHeight = 50
        Me.LayoutView1.GridControl = Me.GridControl1
        Me.LayoutView1.Name = "LayoutView1"
        Me.LayoutView1.OptionsBehavior.Editable = False
        Me.LayoutView1.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.LayoutView1.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.LayoutView1.OptionsHeaderPanel.ShowPanButton = False
        Me.LayoutView1.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
        Me.LayoutView1.OptionsView.AllowHotTrackFields = False
        Me.LayoutView1.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.LayoutView1.OptionsView.ShowCardCaption = False
        Me.LayoutView1.OptionsView.ShowCardExpandButton = False
        Me.LayoutView1.OptionsView.ShowCardLines = False
        Me.LayoutView1.OptionsView.ShowFieldHints = False
        Me.LayoutView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.LayoutView1.OptionsView.ShowHeaderPanel = False
        Me.LayoutView1.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.LayoutView1.TemplateCard = Me.LayoutViewCard1
        '
        'LayoutViewCard1
        '
        Me.LayoutViewCard1.GroupBordersVisible = False
        Me.LayoutViewCard1.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.LayoutViewCard1.Name = "layoutViewTemplateCard"
        Me.LayoutViewCard1.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        '
        'SimpleButton4
        '
        resources.ApplyResources(Me.SimpleButton4, "SimpleButton4")
        Me.SimpleButton4.Name = "SimpleButton4"
        '
        'CheckEdit5
        '
        resources.ApplyResources(Me.CheckEdit5, "CheckEdit5")
        Me.CheckEdit5.Name = "CheckEdit5"
        Me.CheckEdit5.Properties.Caption = resources.GetString("CheckEdit5.Properties.Caption")
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'SimpleButton5
        '
        resources.ApplyResources(Me.SimpleButton5, "SimpleButton5")
        Me.SimpleButton5.Name = "SimpleButton5"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.CheckEdit1)
        Me.PanelControl2.Controls.Add(Me.SimpleButton4)
        Me.PanelControl2.Controls.Add(Me.chkEnabledSSL)
        Me.PanelControl2.Controls.Add(Me.btnUseDefault)
        Me.PanelControl2.Controls.Add(Me.btnTest)
        Me.PanelControl2.Controls.Add(Me.txtSenderEmailAddress)
        Me.PanelControl2.Controls.Add(Me.LabelControl5)
        Me.PanelControl2.Controls.Add(Me.txtPwd)
        Me.PanelControl2.Controls.Add(Me.LabelControl4)
        Me.PanelControl2.Controls.Add(Me.txtUserName)
        Me.PanelControl2.Controls.Add(Me.LabelControl3)
        Me.PanelControl2.Controls.Add(Me.txtPortNo)
        Me.PanelControl2.Controls.Add(Me.LabelControl6)
        Me.PanelControl2.Controls.Add(Me.txtSMTPName)
        Me.PanelControl2.Controls.Add(Me.LabelControl7)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'CheckEdit1
        '
        resources.ApplyResources(Me.CheckEdit1, "CheckEdit1")
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = resources.GetString("CheckEdit1.Properties.Caption")
        '
        'chkEnabledSSL
        '
        resources.ApplyResources(Me.chkEnabledSSL, "chkEnabledSSL")
        Me.chkEnabledSSL.Name = "chkEnabledSSL"
        Me.chkEnabledSSL.Properties.Caption = resources.GetString("chkEnabledSSL.Properties.Caption")
        '
        'btnUseDefault
        '
        resources.ApplyResources(Me.btnUseDefault, "btnUseDefault")
        Me.btnUseDefault.Name = "btnUseDefault"
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.Name = "btnTest"
        '
        'txtSenderEmailAddress
        '
        resources.ApplyResources(Me.txtSenderEmailAddress, "txtSenderEmailAddress")
        Me.txtSenderEmailAddress.Name = "txtSenderEmailAddress"
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
        '
        'txtPwd
        '
        resources.ApplyResources(Me.txtPwd, "txtPwd")
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Properties.PasswordChar = "*"c
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'txtUserName
        '
        resources.ApplyResources(Me.txtUserName, "txtUserName")
        Me.txtUserName.Name = "txtUserName"
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'txtPortNo
        '
        resources.ApplyResources(Me.txtPortNo, "txtPortNo")
        Me.txtPortNo.Name = "txtPortNo"
        '
        'LabelControl6
        '
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'txtSMTPName
        '
        resources.ApplyResources(Me.txtSMTPName, "txtSMTPName")
        Me.txtSMTPName.Name = "txtSMTPName"
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'SimpleButton11
        '
        resources.ApplyResources(Me.SimpleButton11, "SimpleButton11")
        Me.SimpleButton11.Name = "SimpleButton11"
        '
        'SimpleButton10
        '
        resources.ApplyResources(Me.SimpleButton10, "SimpleButton10")
        Me.SimpleButton10.Name = "SimpleButton10"
        '
        'SimpleButton7
        '
        resources.ApplyResources(Me.SimpleButton7, "SimpleButton7")
        Me.SimpleButton7.Name = "SimpleButton7"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        resources.ApplyResources(Me.ImageList1, "ImageList1")
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictureEdit1, "PictureEdit1")
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
        '
        'lstIcon
        '
        Me.lstIcon.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lstIcon, "lstIcon")
        Me.lstIcon.Name = "lstIcon"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'SimpleButton8
        '
        resources.ApplyResources(Me.SimpleButton8, "SimpleButton8")
        Me.SimpleButton8.Name = "SimpleButton8"
        '
        'SimpleButton9
        '
        resources.ApplyResources(Me.SimpleButton9, "SimpleButton9")
        Me.SimpleButton9.Name = "SimpleButton9"
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.SimpleButton11)
        Me.PanelControl4.Controls.Add(Me.SimpleButton10)
        Me.PanelControl4.Controls.Add(Me.XtraScrollableControl1)
        resources.ApplyResources(Me.PanelControl4, "PanelControl4")
        Me.PanelControl4.Name = "PanelControl4"
        '
        'PanelControl5
        '
        Me.PanelControl5.Controls.Add(Me.SimpleButton14)
        Me.PanelControl5.Controls.Add(Me.btnRedSize)
        Me.PanelControl5.Controls.Add(Me.PanelControl6)
        Me.PanelControl5.Controls.Add(Me.SimpleButton13)
        Me.PanelControl5.Controls.Add(Me.SimpleButton12)
        Me.PanelControl5.Controls.Add(Me.btnProfprop)
        resources.ApplyResources(Me.PanelControl5, "PanelControl5")
        Me.PanelControl5.Name = "PanelControl5"
        '
        'SimpleButton14
        '
        resources.ApplyResources(Me.SimpleButton14, "SimpleButton14")
        Me.SimpleButton14.Name = "SimpleButton14"
        '
        'btnRedSize
        '
        resources.ApplyResources(Me.btnRedSize, "btnRedSize")
        Me.btnRedSize.Name = "btnRedSize"
        '
        'PanelControl6
        '
        resources.ApplyResources(Me.PanelControl6, "PanelControl6")
        Me.PanelControl6.Name = "PanelControl6"
        '
        'SimpleButton13
        '
        resources.ApplyResources(Me.SimpleButton13, "SimpleButton13")
        Me.SimpleButton13.Name = "SimpleButton13"
        '
        'SimpleButton12
        '
        resources.ApplyResources(Me.SimpleButton12, "SimpleButton12")
        Me.SimpleButton12.Name = "SimpleButton12"
        '
        'btnProfprop
        '
        resources.ApplyResources(Me.btnProfprop, "btnProfprop")
        Me.btnProfprop.Name = "btnProfprop"
        '
        'pnlView
        '
        Me.pnlView.Controls.Add(Me.PanelControl3)
        Me.pnlView.Controls.Add(Me.gdView)
        resources.ApplyResources(Me.pnlView, "pnlView")
        Me.pnlView.Name = "pnlView"
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.DvListExportas1)
        Me.PanelControl3.Controls.Add(Me.SimpleButton15)
        Me.PanelControl3.Controls.Add(Me.lkpProfile)
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'DvListExportas1
        '
        Me.DvListExportas1.columnsToPrint = Nothing
        Me.DvListExportas1.ExpandAll = False
        Me.DvListExportas1.ExportFileName = "Melranex"
        Me.DvListExportas1.GrdPrint = Nothing
        resources.ApplyResources(Me.DvListExportas1, "DvListExportas1")
        Me.DvListExportas1.Name = "DvListExportas1"
        '
        'SimpleButton15
        '
        resources.ApplyResources(Me.SimpleButton15, "SimpleButton15")
        Me.SimpleButton15.Name = "SimpleButton15"
        '
        'lkpProfile
        '
        resources.ApplyResources(Me.lkpProfile, "lkpProfile")
        Me.lkpProfile.Name = "lkpProfile"
        Me.lkpProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpProfile.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'gdView
        '
        resources.ApplyResources(Me.gdView, "gdView")
        Me.gdView.MainView = Me.gvView
        Me.gdView.Name = "gdView"
        Me.gdView.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvView})
        '
        'gvView
        '
        Me.gvView.GridControl = Me.gdView
        Me.gvView.Name = "gvView"
        '
        'imglstMain
        '
        resources.ApplyResources(Me.imglstMain, "imglstMain")
        Me.imglstMain.ImageStream = CType(resources.GetObject("imglstMain.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstMain.Images.SetKeyName(0, "FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(1, "FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(2, "doc_repositery2_16.png")
        Me.imglstMain.Images.SetKeyName(3, "desktop_16.png")
        Me.imglstMain.Images.SetKeyName(4, "drive_floppy_16.png")
        Me.imglstMain.Images.SetKeyName(5, "computer_18.png")
        Me.imglstMain.Images.SetKeyName(6, "mynetwork_16.png")
        Me.imglstMain.Images.SetKeyName(7, "upfolder_16.png")
        Me.imglstMain.Images.SetKeyName(8, "entirenetwork_16.png")
        Me.imglstMain.Images.SetKeyName(9, "microsoft_windows_network_16.png")
        Me.imglstMain.Images.SetKeyName(10, "entirenetwork_28.png")
        Me.imglstMain.Images.SetKeyName(11, "workgroup_16.png")
        Me.imglstMain.Images.SetKeyName(12, "mydocuments_16.png")
        Me.imglstMain.Images.SetKeyName(13, "drive_local_16.png")
        Me.imglstMain.Images.SetKeyName(14, "redlock_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(15, "redlock_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(16, "shared_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(17, "shared_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(18, "drive_network_16.png")
        Me.imglstMain.Images.SetKeyName(19, "greenlock_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(20, "greenock_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(21, "watch_folder.png")
        Me.imglstMain.Images.SetKeyName(22, "myComputer_18.png")
        '
        'TreeList1
        '
        resources.ApplyResources(Me.TreeList1, "TreeList1")
        Me.TreeList1.Name = "TreeList1"
        '
        'LkpSearch
        '
        resources.ApplyResources(Me.LkpSearch, "LkpSearch")
        Me.LkpSearch.Name = "LkpSearch"
        Me.LkpSearch.Properties.NullText = resources.GetString("LkpSearch.Properties.NullText")
        Me.LkpSearch.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        '
        'LkpSearchFolder
        '
        resources.ApplyResources(Me.LkpSearchFolder, "LkpSearchFolder")
        Me.LkpSearchFolder.Name = "LkpSearchFolder"
        Me.LkpSearchFolder.Properties.NullText = resources.GetString("LkpSearchFolder.Properties.NullText")
        '
        'frmTempForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.pnlView)
        Me.Controls.Add(Me.LkpSearch)
        Me.Controls.Add(Me.TreeList1)
        Me.Controls.Add(Me.PanelControl5)
        Me.Controls.Add(Me.PanelControl4)
        Me.Controls.Add(Me.SimpleButton9)
        Me.Controls.Add(Me.SimpleButton8)
        Me.Controls.Add(Me.lstIcon)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.SimpleButton7)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.SimpleButton5)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.CheckEdit5)
        Me.Controls.Add(Me.SimpleButton3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.SimpleButton2)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.cmdImport)
        Me.IconOptions.Icon = CType(resources.GetObject("frmTempForm.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTempForm"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HyperLinkEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertResetPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertServiceDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExpDocCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertOptimize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertSchdBkpFailure.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertSchdBkp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraScrollableControl1.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnabledSSL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSenderEmailAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPortNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSMTPName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlView.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.lkpProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LkpSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LkpSearchFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkAlertSchdBkp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertOptimize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertSchdBkpFailure As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertServiceDown As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtExpDocCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkAlertExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckEdit5 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkAlertOCR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertResetPwd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents HyperLinkEdit1 As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkEnabledSSL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnUseDefault As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTest As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtSenderEmailAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPortNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSMTPName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTO As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents SimpleButton6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lstIcon As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents SimpleButton8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents LayoutView1 As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents LayoutViewCard1 As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents SimpleButton9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents SimpleButton11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnProfprop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton13 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton12 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl6 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnRedSize As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton14 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imglstMain As DevExpress.Utils.ImageCollection
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rdoOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents XtraTreeListBlending1 As DevExpress.XtraTreeList.Blending.XtraTreeListBlending
    Friend WithEvents TreeList1 As DevExpress.XtraTreeList.TreeList
    Friend WithEvents LkpSearch As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LkpSearchFolder As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents pnlView As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SimpleButton15 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdView As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lkpProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DvListExportas1 As dvListExportAs.dvListExportas
    Friend WithEvents defLookFeelLogin As DevExpress.LookAndFeel.DefaultLookAndFeel
End Class
