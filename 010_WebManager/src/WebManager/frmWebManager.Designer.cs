namespace WebManager
{
    public partial class frmWebManager
    {
        private System.ComponentModel.IContainer components;
        private DevExpress.XtraTreeList.Columns.TreeListColumn col;
        private DevExpress.XtraEditors.TextEdit txtServerName;
        internal DevExpress.XtraEditors.LabelControl lblServerName;
        private DevExpress.XtraEditors.GroupControl grpServer;
        private DevExpress.XtraEditors.GroupControl groupControl1;
        private DevExpress.XtraGrid.GridControl gcWeb;
        public DevExpress.XtraGrid.Views.Grid.GridView gvWeb;
        internal DevExpress.XtraEditors.GroupControl grpOther;
        internal DevExpress.Utils.ImageCollection imgIIService;
        private DevExpress.XtraTab.XtraTabControl tcMain;
        private DevExpress.XtraTab.XtraTabPage tpConfiguration;
        private DevExpress.XtraTab.XtraTabPage tpAdvance;
        private DevExpress.XtraEditors.PanelControl pnlTree;
        private DevExpress.XtraEditors.PanelControl pnlTab;
        public DevExpress.XtraTreeList.TreeList trMain;
        internal DevExpress.XtraEditors.LabelControl labelControl1;
        internal DevExpress.XtraEditors.LabelControl lblPortNo;
        private DevExpress.XtraGrid.GridControl gcUser;
        public DevExpress.XtraGrid.Views.Grid.GridView gvUser;
        private DevExpress.XtraEditors.HyperLinkEdit hyperLinkEdit1;
        internal DevExpress.XtraEditors.PanelControl pnlIIS;
        internal DevExpress.XtraEditors.PictureEdit peNote;
        internal DevExpress.XtraEditors.LabelControl lblExistInstance;
        private DevExpress.XtraEditors.SimpleButton btnSrvChange;
        private DevExpress.XtraEditors.GroupControl groupControl2;
        private DevExpress.XtraEditors.LookUpEdit leCulture;
        internal DevExpress.XtraEditors.LabelControl labelControl6;
        private DevExpress.XtraEditors.SimpleButton btnCulture;
        internal DevExpress.XtraEditors.LabelControl labelControl10;
        private DevExpress.XtraEditors.SimpleButton btnFileSize;
        private DevExpress.XtraEditors.TextEdit txtFileSize;
        internal DevExpress.Utils.ImageCollection imgFolder;
        private DevExpress.XtraTab.XtraTabPage tpShare;
        internal DevExpress.XtraEditors.GroupControl groupControl3;
        private DevExpress.XtraGrid.GridControl gdShare;
        public DevExpress.XtraGrid.Views.Grid.GridView gvShare;
        private DevExpress.XtraEditors.SimpleButton btnCopy;
        private DevExpress.XtraEditors.SimpleButton btnDelete;
        private DevExpress.XtraEditors.SimpleButton btnEdit;
        private DevExpress.Utils.ToolTipController ttcShare;
        internal DevExpress.XtraEditors.SimpleButton btnLogout;
        private DevExpress.XtraTab.XtraTabPage tpSite;
        private DevExpress.XtraTab.XtraTabPage tpAbout;
        private DevExpress.XtraTab.XtraTabPage tpHelp;
        internal DevExpress.LookAndFeel.DefaultLookAndFeel DefaultLookAndFeel1;
        internal DevExpress.XtraEditors.GroupControl groupControl4;
        private DevExpress.XtraGrid.GridControl gcBinding;
        public DevExpress.XtraGrid.Views.Grid.GridView gvBinding;
        internal DevExpress.XtraEditors.LabelControl labelControl4;
        internal DevExpress.XtraEditors.LabelControl lblSiteLocation;
        internal DevExpress.XtraEditors.LabelControl labelControl5;
        internal DevExpress.XtraEditors.LabelControl lblSite;
        internal DevExpress.XtraEditors.LabelControl labelControl3;
        internal DevExpress.XtraEditors.LabelControl lblAppPool;
        internal DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.PanelControl panelControl1;
        private DevExpress.XtraEditors.RadioGroup rdLogin;
        internal DevExpress.XtraEditors.LabelControl labelControl9;
        internal DevExpress.XtraEditors.LabelControl labelControl8;
        private DevExpress.XtraEditors.SpinEdit spSession;
        internal DevExpress.XtraEditors.LabelControl labelControl7;
        private DevExpress.XtraEditors.SimpleButton simpleButton1;
        internal DevExpress.XtraEditors.GroupControl grphelp;
        internal DevExpress.XtraEditors.PictureEdit PictWhatsnew;
        internal DevExpress.XtraEditors.PictureEdit PictResources;
        internal DevExpress.XtraEditors.PictureEdit PictSupport;
        internal DevExpress.XtraEditors.PictureEdit PictFulltext;
        internal DevExpress.XtraEditors.PictureEdit PictClientHelp;
        internal DevExpress.XtraEditors.PictureEdit PictOnline;
        internal DevExpress.XtraEditors.LabelControl lblOnlineHelp;
        internal DevExpress.XtraEditors.LabelControl lblwhatsnew;
        internal DevExpress.XtraEditors.LabelControl lblSupport;
        internal DevExpress.XtraEditors.LabelControl lblResourcesHelp;
        internal DevExpress.XtraEditors.LabelControl lblFulltexhelp;
        internal DevExpress.XtraEditors.LabelControl lblClientHelp;
        internal DevExpress.XtraEditors.HyperLinkEdit lnkWhatsnew;
        internal DevExpress.XtraEditors.HyperLinkEdit lnkOthersRes;
        internal DevExpress.XtraEditors.HyperLinkEdit lnkOpenSupportticket;
        internal DevExpress.XtraEditors.HyperLinkEdit lnkFullText;
        internal DevExpress.XtraEditors.HyperLinkEdit lnkClientConn;
        internal DevExpress.XtraEditors.HyperLinkEdit lnkOnlineHelp;
        internal DevExpress.XtraEditors.PanelControl pnlTitle;
        internal DevExpress.XtraEditors.LabelControl lblSelectedBar;
        private DevExpress.XtraEditors.PanelControl panelControl2;
        internal DevExpress.XtraEditors.PanelControl panelControl3;
        internal DevExpress.XtraEditors.LabelControl lblConfigure;
        private DevExpress.XtraEditors.PanelControl panelControl4;
        private DevExpress.XtraEditors.PanelControl panelControl6;
        private DevExpress.XtraEditors.PanelControl panelControl5;
        internal DevExpress.XtraEditors.PanelControl panelControl8;
        internal DevExpress.XtraEditors.LabelControl labelControl11;
        private DevExpress.XtraEditors.PanelControl panelControl7;
        private DevExpress.XtraEditors.PanelControl panelControl9;
        internal DevExpress.XtraEditors.PanelControl panelControl10;
        internal DevExpress.XtraEditors.LabelControl labelControl12;
        internal DevExpress.XtraEditors.PanelControl panelControl11;
        internal DevExpress.XtraEditors.LabelControl labelControl13;
        private DevExpress.XtraEditors.PanelControl panelControl12;
        private DevExpress.XtraEditors.PanelControl panelControl14;
        internal DevExpress.XtraEditors.PanelControl panelControl13;
        internal DevExpress.XtraEditors.LabelControl labelControl14;
        private DevExpress.XtraEditors.SpinEdit spMaxFile;
        internal DevExpress.XtraEditors.LabelControl labelControl15;
        private DevExpress.XtraEditors.GroupControl groupControl5;
        private DevExpress.XtraEditors.LabelControl lblAbout;
        private DevExpress.XtraEditors.PanelControl panelControl15;
        private DevExpress.XtraEditors.GroupControl groupControl6;
        private DevExpress.XtraEditors.PictureEdit peLogo;
        private DevExpress.XtraEditors.SimpleButton btnImgBrowse;
        internal DevExpress.XtraEditors.LabelControl labelControl16;
        private DevExpress.XtraEditors.SimpleButton btnLogoCancel;
        private DevExpress.XtraEditors.SimpleButton btnLogoApply;
        internal DevExpress.XtraEditors.PanelControl pnlDistributor;
        internal DevExpress.XtraEditors.PictureEdit PictureEdit1;
        internal DevExpress.XtraEditors.LabelControl labelControl17;
        private DevExpress.XtraEditors.GroupControl grpSiteInfo;
        private DevExpress.XtraEditors.GroupControl grpSiteURL;
        internal DevExpress.XtraEditors.LabelControl lblUrl;
        private DevExpress.XtraEditors.TextEdit txtSiteURL;
        private DevExpress.XtraEditors.TextEdit txtPort;
        internal DevExpress.XtraEditors.LabelControl lblPort;
        private DevExpress.XtraEditors.SimpleButton btnSiteUrlEdit;
        internal DevExpress.XtraEditors.LabelControl lblUrlTitle;
        private DevExpress.XtraEditors.PanelControl pnlSiteUrl;
        internal DevExpress.XtraEditors.SimpleButton btnRefreshUser;
        public DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit btnStart;
        public DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit btnStop;
        public DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit btnRestart;
        public DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox cmbIcon;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// The controls the form's code works with: the page tree, the six tab pages (their Tags are
        /// what selectTab and tcMain_SelectedPageChanged switch on), the grids, editors and buttons
        /// of each page, and the handlers wired to them.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.DefaultLookAndFeel1 = new DevExpress.LookAndFeel.DefaultLookAndFeel(this.components);
            this.imgIIService = new DevExpress.Utils.ImageCollection(this.components);
            this.ttcShare = new DevExpress.Utils.ToolTipController(this.components);
            this.pnlTree = new DevExpress.XtraEditors.PanelControl();
            this.trMain = new DevExpress.XtraTreeList.TreeList();
            this.col = new DevExpress.XtraTreeList.Columns.TreeListColumn();
            this.btnLogout = new DevExpress.XtraEditors.SimpleButton();
            this.pnlTab = new DevExpress.XtraEditors.PanelControl();
            this.tcMain = new DevExpress.XtraTab.XtraTabControl();
            this.tpConfiguration = new DevExpress.XtraTab.XtraTabPage();
            this.grpServer = new DevExpress.XtraEditors.GroupControl();
            this.lblServerName = new DevExpress.XtraEditors.LabelControl();
            this.txtServerName = new DevExpress.XtraEditors.TextEdit();
            this.btnSrvChange = new DevExpress.XtraEditors.SimpleButton();
            this.groupControl2 = new DevExpress.XtraEditors.GroupControl();
            this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
            this.spSession = new DevExpress.XtraEditors.SpinEdit();
            this.labelControl8 = new DevExpress.XtraEditors.LabelControl();
            this.rdLogin = new DevExpress.XtraEditors.RadioGroup();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.leCulture = new DevExpress.XtraEditors.LookUpEdit();
            this.btnCulture = new DevExpress.XtraEditors.SimpleButton();
            this.labelControl10 = new DevExpress.XtraEditors.LabelControl();
            this.txtFileSize = new DevExpress.XtraEditors.TextEdit();
            this.btnFileSize = new DevExpress.XtraEditors.SimpleButton();
            this.labelControl15 = new DevExpress.XtraEditors.LabelControl();
            this.spMaxFile = new DevExpress.XtraEditors.SpinEdit();
            this.simpleButton1 = new DevExpress.XtraEditors.SimpleButton();
            this.groupControl6 = new DevExpress.XtraEditors.GroupControl();
            this.peLogo = new DevExpress.XtraEditors.PictureEdit();
            this.btnImgBrowse = new DevExpress.XtraEditors.SimpleButton();
            this.btnLogoApply = new DevExpress.XtraEditors.SimpleButton();
            this.btnLogoCancel = new DevExpress.XtraEditors.SimpleButton();
            this.tpAdvance = new DevExpress.XtraTab.XtraTabPage();
            this.gcUser = new DevExpress.XtraGrid.GridControl();
            this.gvUser = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.btnRefreshUser = new DevExpress.XtraEditors.SimpleButton();
            this.tpShare = new DevExpress.XtraTab.XtraTabPage();
            this.gdShare = new DevExpress.XtraGrid.GridControl();
            this.gvShare = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.btnEdit = new DevExpress.XtraEditors.SimpleButton();
            this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
            this.btnCopy = new DevExpress.XtraEditors.SimpleButton();
            this.tpSite = new DevExpress.XtraTab.XtraTabPage();
            this.grpSiteInfo = new DevExpress.XtraEditors.GroupControl();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.lblAppPool = new DevExpress.XtraEditors.LabelControl();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.lblSite = new DevExpress.XtraEditors.LabelControl();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.lblSiteLocation = new DevExpress.XtraEditors.LabelControl();
            this.gcBinding = new DevExpress.XtraGrid.GridControl();
            this.gvBinding = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.grpSiteURL = new DevExpress.XtraEditors.GroupControl();
            this.pnlSiteUrl = new DevExpress.XtraEditors.PanelControl();
            this.lblUrl = new DevExpress.XtraEditors.LabelControl();
            this.txtSiteURL = new DevExpress.XtraEditors.TextEdit();
            this.lblPort = new DevExpress.XtraEditors.LabelControl();
            this.txtPort = new DevExpress.XtraEditors.TextEdit();
            this.btnSiteUrlEdit = new DevExpress.XtraEditors.SimpleButton();
            this.groupControl1 = new DevExpress.XtraEditors.GroupControl();
            this.gcWeb = new DevExpress.XtraGrid.GridControl();
            this.gvWeb = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.hyperLinkEdit1 = new DevExpress.XtraEditors.HyperLinkEdit();
            this.tpAbout = new DevExpress.XtraTab.XtraTabPage();
            this.lblAbout = new DevExpress.XtraEditors.LabelControl();
            this.pnlDistributor = new DevExpress.XtraEditors.PanelControl();
            this.tpHelp = new DevExpress.XtraTab.XtraTabPage();
            this.lnkOnlineHelp = new DevExpress.XtraEditors.HyperLinkEdit();
            this.lnkClientConn = new DevExpress.XtraEditors.HyperLinkEdit();
            this.lnkFullText = new DevExpress.XtraEditors.HyperLinkEdit();
            this.lnkOpenSupportticket = new DevExpress.XtraEditors.HyperLinkEdit();
            this.lnkOthersRes = new DevExpress.XtraEditors.HyperLinkEdit();
            this.lnkWhatsnew = new DevExpress.XtraEditors.HyperLinkEdit();
            ((System.ComponentModel.ISupportInitialize)(this.imgIIService)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.tcMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcUser)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gdShare)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcBinding)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcWeb)).BeginInit();
            this.tcMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // DefaultLookAndFeel1
            // 
            this.DefaultLookAndFeel1.LookAndFeel.SkinName = "iMaginary";
            // 
            // imgIIService: the service grid's start, stop and restart icons (6, 7, 8, 10, 12) and
            // the share grid's icons (14 a share without, 15 one with a password); blank
            // placeholders.
            // 
            for (int i = 0; i < 16; i++)
            {
                this.imgIIService.AddImage(new System.Drawing.Bitmap(16, 16));
            }
            // 
            // ttcShare
            // 
            this.ttcShare.GetActiveObjectInfo += new DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventHandler(this.ttcShare_GetActiveObjectInfo);
            // 
            // pnlTree
            // 
            this.pnlTree.Controls.Add(this.trMain);
            this.pnlTree.Controls.Add(this.btnLogout);
            this.pnlTree.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlTree.Name = "pnlTree";
            this.pnlTree.Size = new System.Drawing.Size(180, 480);
            this.pnlTree.TabIndex = 0;
            // 
            // trMain: one column, the six page captions the constructor swaps for resource texts.
            // 
            this.trMain.Columns.AddRange(new DevExpress.XtraTreeList.Columns.TreeListColumn[] { this.col });
            this.trMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.trMain.Name = "trMain";
            this.trMain.BeginUnboundLoad();
            this.trMain.AppendNode(new object[] { "Configuration" }, -1);
            this.trMain.AppendNode(new object[] { "Connected Users" }, -1);
            this.trMain.AppendNode(new object[] { "Public Shares" }, -1);
            this.trMain.AppendNode(new object[] { "Site Information" }, -1);
            this.trMain.AppendNode(new object[] { "About" }, -1);
            this.trMain.AppendNode(new object[] { "Help" }, -1);
            this.trMain.EndUnboundLoad();
            this.trMain.TabIndex = 0;
            this.trMain.FocusedNodeChanged += new DevExpress.XtraTreeList.FocusedNodeChangedEventHandler(this.trMain_FocusedNodeChanged);
            // 
            // col
            // 
            this.col.Caption = "Web Manager";
            this.col.FieldName = "col";
            this.col.Name = "col";
            this.col.Visible = true;
            this.col.VisibleIndex = 0;
            // 
            // btnLogout
            // 
            this.btnLogout.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.btnLogout.Name = "btnLogout";
            this.btnLogout.Size = new System.Drawing.Size(180, 25);
            this.btnLogout.TabIndex = 1;
            this.btnLogout.Text = "Log out";
            this.btnLogout.Click += new System.EventHandler(this.btnLogout_Click);
            // 
            // pnlTab
            // 
            this.pnlTab.Controls.Add(this.tcMain);
            this.pnlTab.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTab.Name = "pnlTab";
            this.pnlTab.TabIndex = 1;
            // 
            // tcMain
            // 
            this.tcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tcMain.Name = "tcMain";
            this.tcMain.TabIndex = 0;
            this.tcMain.TabPages.AddRange(new DevExpress.XtraTab.XtraTabPage[] { this.tpConfiguration, this.tpAdvance, this.tpShare, this.tpSite, this.tpAbout, this.tpHelp });
            this.tcMain.SelectedPageChanged += new DevExpress.XtraTab.TabPageChangedEventHandler(this.tcMain_SelectedPageChanged);
            // 
            // tpConfiguration
            // 
            this.tpConfiguration.Controls.Add(this.grpServer);
            this.tpConfiguration.Controls.Add(this.groupControl2);
            this.tpConfiguration.Controls.Add(this.groupControl6);
            this.tpConfiguration.Name = "tpConfiguration";
            this.tpConfiguration.Tag = "CONFIGURATION";
            this.tpConfiguration.Text = "Configuration";
            // 
            // grpServer
            // 
            this.grpServer.Controls.Add(this.lblServerName);
            this.grpServer.Controls.Add(this.txtServerName);
            this.grpServer.Controls.Add(this.btnSrvChange);
            this.grpServer.Location = new System.Drawing.Point(8, 8);
            this.grpServer.Name = "grpServer";
            this.grpServer.Size = new System.Drawing.Size(560, 62);
            this.grpServer.TabIndex = 0;
            this.grpServer.Text = "Server";
            // 
            // lblServerName
            // 
            this.lblServerName.Location = new System.Drawing.Point(10, 33);
            this.lblServerName.Name = "lblServerName";
            this.lblServerName.Text = "Server name:";
            // 
            // txtServerName
            // 
            this.txtServerName.Location = new System.Drawing.Point(170, 30);
            this.txtServerName.Name = "txtServerName";
            this.txtServerName.Size = new System.Drawing.Size(200, 20);
            this.txtServerName.TabIndex = 0;
            // 
            // btnSrvChange
            // 
            this.btnSrvChange.Location = new System.Drawing.Point(380, 28);
            this.btnSrvChange.Name = "btnSrvChange";
            this.btnSrvChange.Size = new System.Drawing.Size(80, 24);
            this.btnSrvChange.TabIndex = 1;
            this.btnSrvChange.Text = "Change";
            this.btnSrvChange.Click += new System.EventHandler(this.btnSrvChange_Click);
            // 
            // groupControl2
            // 
            this.groupControl2.Controls.Add(this.labelControl7);
            this.groupControl2.Controls.Add(this.spSession);
            this.groupControl2.Controls.Add(this.labelControl8);
            this.groupControl2.Controls.Add(this.rdLogin);
            this.groupControl2.Controls.Add(this.labelControl6);
            this.groupControl2.Controls.Add(this.leCulture);
            this.groupControl2.Controls.Add(this.btnCulture);
            this.groupControl2.Controls.Add(this.labelControl10);
            this.groupControl2.Controls.Add(this.txtFileSize);
            this.groupControl2.Controls.Add(this.btnFileSize);
            this.groupControl2.Controls.Add(this.labelControl15);
            this.groupControl2.Controls.Add(this.spMaxFile);
            this.groupControl2.Controls.Add(this.simpleButton1);
            this.groupControl2.Location = new System.Drawing.Point(8, 76);
            this.groupControl2.Name = "groupControl2";
            this.groupControl2.Size = new System.Drawing.Size(560, 196);
            this.groupControl2.TabIndex = 1;
            this.groupControl2.Text = "Portal";
            // 
            // labelControl7
            // 
            this.labelControl7.Location = new System.Drawing.Point(10, 33);
            this.labelControl7.Name = "labelControl7";
            this.labelControl7.Text = "Session timeout (minutes):";
            // 
            // spSession
            // 
            this.spSession.Location = new System.Drawing.Point(170, 30);
            this.spSession.Name = "spSession";
            this.spSession.Properties.MaxValue = new decimal(new int[] { 1440, 0, 0, 0 });
            this.spSession.Properties.MinValue = new decimal(new int[] { 1, 0, 0, 0 });
            this.spSession.Size = new System.Drawing.Size(80, 20);
            this.spSession.TabIndex = 0;
            this.spSession.EditValueChanged += new System.EventHandler(this.spSession_EditValueChanged);
            // 
            // labelControl8
            // 
            this.labelControl8.Location = new System.Drawing.Point(10, 60);
            this.labelControl8.Name = "labelControl8";
            this.labelControl8.Text = "Remember login:";
            // 
            // rdLogin: index 0 remember-login off, 1 on.
            // 
            this.rdLogin.Location = new System.Drawing.Point(170, 56);
            this.rdLogin.Name = "rdLogin";
            this.rdLogin.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Not offered"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Offered")});
            this.rdLogin.Size = new System.Drawing.Size(200, 24);
            this.rdLogin.TabIndex = 1;
            // 
            // labelControl6
            // 
            this.labelControl6.Location = new System.Drawing.Point(10, 89);
            this.labelControl6.Name = "labelControl6";
            this.labelControl6.Text = "Culture:";
            // 
            // leCulture
            // 
            this.leCulture.Location = new System.Drawing.Point(170, 86);
            this.leCulture.Name = "leCulture";
            this.leCulture.Size = new System.Drawing.Size(200, 20);
            this.leCulture.TabIndex = 2;
            // 
            // btnCulture
            // 
            this.btnCulture.Location = new System.Drawing.Point(380, 84);
            this.btnCulture.Name = "btnCulture";
            this.btnCulture.Size = new System.Drawing.Size(80, 24);
            this.btnCulture.TabIndex = 3;
            this.btnCulture.Text = "Apply";
            this.btnCulture.Click += new System.EventHandler(this.btnCulture_Click);
            // 
            // labelControl10
            // 
            this.labelControl10.Location = new System.Drawing.Point(10, 117);
            this.labelControl10.Name = "labelControl10";
            this.labelControl10.Text = "Maximum upload size (MB):";
            // 
            // txtFileSize
            // 
            this.txtFileSize.Location = new System.Drawing.Point(170, 114);
            this.txtFileSize.Name = "txtFileSize";
            this.txtFileSize.Size = new System.Drawing.Size(80, 20);
            this.txtFileSize.TabIndex = 4;
            // 
            // btnFileSize
            // 
            this.btnFileSize.Location = new System.Drawing.Point(380, 112);
            this.btnFileSize.Name = "btnFileSize";
            this.btnFileSize.Size = new System.Drawing.Size(80, 24);
            this.btnFileSize.TabIndex = 5;
            this.btnFileSize.Text = "Apply";
            this.btnFileSize.Click += new System.EventHandler(this.btnFileSize_Click);
            // 
            // labelControl15
            // 
            this.labelControl15.Location = new System.Drawing.Point(10, 145);
            this.labelControl15.Name = "labelControl15";
            this.labelControl15.Text = "Files per upload:";
            // 
            // spMaxFile
            // 
            this.spMaxFile.Location = new System.Drawing.Point(170, 142);
            this.spMaxFile.Name = "spMaxFile";
            this.spMaxFile.Properties.MaxValue = new decimal(new int[] { 1000, 0, 0, 0 });
            this.spMaxFile.Properties.MinValue = new decimal(new int[] { 1, 0, 0, 0 });
            this.spMaxFile.Size = new System.Drawing.Size(80, 20);
            this.spMaxFile.TabIndex = 6;
            // 
            // simpleButton1
            // 
            this.simpleButton1.Location = new System.Drawing.Point(470, 164);
            this.simpleButton1.Name = "simpleButton1";
            this.simpleButton1.Size = new System.Drawing.Size(80, 24);
            this.simpleButton1.TabIndex = 7;
            this.simpleButton1.Text = "Save";
            this.simpleButton1.Click += new System.EventHandler(this.simpleButton1_Click);
            // 
            // groupControl6
            // 
            this.groupControl6.Controls.Add(this.peLogo);
            this.groupControl6.Controls.Add(this.btnImgBrowse);
            this.groupControl6.Controls.Add(this.btnLogoApply);
            this.groupControl6.Controls.Add(this.btnLogoCancel);
            this.groupControl6.Location = new System.Drawing.Point(8, 278);
            this.groupControl6.Name = "groupControl6";
            this.groupControl6.Size = new System.Drawing.Size(560, 80);
            this.groupControl6.TabIndex = 2;
            this.groupControl6.Text = "Logo";
            // 
            // peLogo
            // 
            this.peLogo.Location = new System.Drawing.Point(10, 28);
            this.peLogo.Name = "peLogo";
            this.peLogo.Size = new System.Drawing.Size(130, 40);
            this.peLogo.TabIndex = 0;
            // 
            // btnImgBrowse
            // 
            this.btnImgBrowse.Location = new System.Drawing.Point(290, 44);
            this.btnImgBrowse.Name = "btnImgBrowse";
            this.btnImgBrowse.Size = new System.Drawing.Size(80, 24);
            this.btnImgBrowse.TabIndex = 1;
            this.btnImgBrowse.Text = "Browse...";
            this.btnImgBrowse.Click += new System.EventHandler(this.btnImgBrowse_Click);
            // 
            // btnLogoApply
            // 
            this.btnLogoApply.Location = new System.Drawing.Point(380, 44);
            this.btnLogoApply.Name = "btnLogoApply";
            this.btnLogoApply.Size = new System.Drawing.Size(80, 24);
            this.btnLogoApply.TabIndex = 2;
            this.btnLogoApply.Text = "Apply";
            this.btnLogoApply.Click += new System.EventHandler(this.btnLogoApply_Click);
            // 
            // btnLogoCancel
            // 
            this.btnLogoCancel.Location = new System.Drawing.Point(470, 44);
            this.btnLogoCancel.Name = "btnLogoCancel";
            this.btnLogoCancel.Size = new System.Drawing.Size(80, 24);
            this.btnLogoCancel.TabIndex = 3;
            this.btnLogoCancel.Text = "Cancel";
            this.btnLogoCancel.Click += new System.EventHandler(this.btnLogoCancel_Click);
            // 
            // tpAdvance
            // 
            this.tpAdvance.Controls.Add(this.gcUser);
            this.tpAdvance.Controls.Add(this.btnRefreshUser);
            this.tpAdvance.Name = "tpAdvance";
            this.tpAdvance.Tag = "ADVANCE";
            this.tpAdvance.Text = "Connected Users";
            // 
            // gcUser
            // 
            this.gcUser.Location = new System.Drawing.Point(8, 8);
            this.gcUser.MainView = this.gvUser;
            this.gcUser.Name = "gcUser";
            this.gcUser.Size = new System.Drawing.Size(560, 320);
            this.gcUser.TabIndex = 0;
            this.gcUser.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.gvUser });
            // 
            // gvUser
            // 
            this.gvUser.GridControl = this.gcUser;
            this.gvUser.Name = "gvUser";
            this.gvUser.OptionsBehavior.Editable = false;
            // 
            // btnRefreshUser
            // 
            this.btnRefreshUser.Location = new System.Drawing.Point(488, 334);
            this.btnRefreshUser.Name = "btnRefreshUser";
            this.btnRefreshUser.Size = new System.Drawing.Size(80, 24);
            this.btnRefreshUser.TabIndex = 1;
            this.btnRefreshUser.Text = "Refresh";
            this.btnRefreshUser.Click += new System.EventHandler(this.btnRefreshUser_Click);
            // 
            // tpShare
            // 
            this.tpShare.Controls.Add(this.gdShare);
            this.tpShare.Controls.Add(this.btnEdit);
            this.tpShare.Controls.Add(this.btnDelete);
            this.tpShare.Controls.Add(this.btnCopy);
            this.tpShare.Name = "tpShare";
            this.tpShare.Tag = "SHARE";
            this.tpShare.Text = "Public Shares";
            // 
            // gdShare
            // 
            this.gdShare.Location = new System.Drawing.Point(8, 8);
            this.gdShare.MainView = this.gvShare;
            this.gdShare.Name = "gdShare";
            this.gdShare.Size = new System.Drawing.Size(560, 320);
            this.gdShare.TabIndex = 0;
            this.gdShare.ToolTipController = this.ttcShare;
            this.gdShare.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.gvShare });
            // 
            // gvShare
            // 
            this.gvShare.GridControl = this.gdShare;
            this.gvShare.Name = "gvShare";
            // 
            // btnEdit
            // 
            this.btnEdit.Location = new System.Drawing.Point(308, 334);
            this.btnEdit.Name = "btnEdit";
            this.btnEdit.Size = new System.Drawing.Size(80, 24);
            this.btnEdit.TabIndex = 1;
            this.btnEdit.Text = "Edit";
            this.btnEdit.Click += new System.EventHandler(this.btnEdit_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Location = new System.Drawing.Point(398, 334);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(80, 24);
            this.btnDelete.TabIndex = 2;
            this.btnDelete.Text = "Delete";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnCopy
            // 
            this.btnCopy.Location = new System.Drawing.Point(488, 334);
            this.btnCopy.Name = "btnCopy";
            this.btnCopy.Size = new System.Drawing.Size(80, 24);
            this.btnCopy.TabIndex = 3;
            this.btnCopy.Text = "Copy Link";
            this.btnCopy.Click += new System.EventHandler(this.btnCopy_Click);
            // 
            // tpSite
            // 
            this.tpSite.Controls.Add(this.grpSiteInfo);
            this.tpSite.Controls.Add(this.grpSiteURL);
            this.tpSite.Controls.Add(this.groupControl1);
            this.tpSite.Name = "tpSite";
            this.tpSite.Tag = "SITE";
            this.tpSite.Text = "Site Information";
            // 
            // grpSiteInfo
            // 
            this.grpSiteInfo.Controls.Add(this.labelControl2);
            this.grpSiteInfo.Controls.Add(this.lblAppPool);
            this.grpSiteInfo.Controls.Add(this.labelControl3);
            this.grpSiteInfo.Controls.Add(this.lblSite);
            this.grpSiteInfo.Controls.Add(this.labelControl4);
            this.grpSiteInfo.Controls.Add(this.lblSiteLocation);
            this.grpSiteInfo.Controls.Add(this.gcBinding);
            this.grpSiteInfo.Location = new System.Drawing.Point(8, 8);
            this.grpSiteInfo.Name = "grpSiteInfo";
            this.grpSiteInfo.Size = new System.Drawing.Size(560, 150);
            this.grpSiteInfo.TabIndex = 0;
            this.grpSiteInfo.Text = "Website";
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(10, 30);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Text = "Application pool:";
            // 
            // lblAppPool
            // 
            this.lblAppPool.Location = new System.Drawing.Point(130, 30);
            this.lblAppPool.Name = "lblAppPool";
            // 
            // labelControl3
            // 
            this.labelControl3.Location = new System.Drawing.Point(10, 50);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Text = "Address:";
            // 
            // lblSite
            // 
            this.lblSite.Location = new System.Drawing.Point(130, 50);
            this.lblSite.Name = "lblSite";
            // 
            // labelControl4
            // 
            this.labelControl4.Location = new System.Drawing.Point(10, 70);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Text = "Folder:";
            // 
            // lblSiteLocation
            // 
            this.lblSiteLocation.Location = new System.Drawing.Point(130, 70);
            this.lblSiteLocation.Name = "lblSiteLocation";
            // 
            // gcBinding
            // 
            this.gcBinding.Location = new System.Drawing.Point(10, 92);
            this.gcBinding.MainView = this.gvBinding;
            this.gcBinding.Name = "gcBinding";
            this.gcBinding.Size = new System.Drawing.Size(540, 50);
            this.gcBinding.TabIndex = 0;
            this.gcBinding.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.gvBinding });
            // 
            // gvBinding
            // 
            this.gvBinding.GridControl = this.gcBinding;
            this.gvBinding.Name = "gvBinding";
            this.gvBinding.OptionsBehavior.Editable = false;
            // 
            // grpSiteURL
            // 
            this.grpSiteURL.Controls.Add(this.pnlSiteUrl);
            this.grpSiteURL.Controls.Add(this.btnSiteUrlEdit);
            this.grpSiteURL.Location = new System.Drawing.Point(8, 164);
            this.grpSiteURL.Name = "grpSiteURL";
            this.grpSiteURL.Size = new System.Drawing.Size(560, 62);
            this.grpSiteURL.TabIndex = 1;
            this.grpSiteURL.Text = "Portal address";
            // 
            // pnlSiteUrl: editable only after Edit is clicked.
            // 
            this.pnlSiteUrl.Controls.Add(this.lblUrl);
            this.pnlSiteUrl.Controls.Add(this.txtSiteURL);
            this.pnlSiteUrl.Controls.Add(this.lblPort);
            this.pnlSiteUrl.Controls.Add(this.txtPort);
            this.pnlSiteUrl.Enabled = false;
            this.pnlSiteUrl.Location = new System.Drawing.Point(8, 26);
            this.pnlSiteUrl.Name = "pnlSiteUrl";
            this.pnlSiteUrl.Size = new System.Drawing.Size(450, 30);
            this.pnlSiteUrl.TabIndex = 0;
            // 
            // lblUrl
            // 
            this.lblUrl.Location = new System.Drawing.Point(4, 8);
            this.lblUrl.Name = "lblUrl";
            this.lblUrl.Text = "URL:";
            // 
            // txtSiteURL
            // 
            this.txtSiteURL.Location = new System.Drawing.Point(40, 5);
            this.txtSiteURL.Name = "txtSiteURL";
            this.txtSiteURL.Size = new System.Drawing.Size(280, 20);
            this.txtSiteURL.TabIndex = 0;
            // 
            // lblPort
            // 
            this.lblPort.Location = new System.Drawing.Point(330, 8);
            this.lblPort.Name = "lblPort";
            this.lblPort.Text = "Port:";
            // 
            // txtPort
            // 
            this.txtPort.Location = new System.Drawing.Point(366, 5);
            this.txtPort.Name = "txtPort";
            this.txtPort.Size = new System.Drawing.Size(70, 20);
            this.txtPort.TabIndex = 1;
            // 
            // btnSiteUrlEdit: the Tag is a literal here, since the click handler compares it by
            // reference with "EDIT" and "SAVE".
            // 
            this.btnSiteUrlEdit.Location = new System.Drawing.Point(470, 30);
            this.btnSiteUrlEdit.Name = "btnSiteUrlEdit";
            this.btnSiteUrlEdit.Size = new System.Drawing.Size(80, 24);
            this.btnSiteUrlEdit.TabIndex = 1;
            this.btnSiteUrlEdit.Tag = "EDIT";
            this.btnSiteUrlEdit.Text = "Edit";
            this.btnSiteUrlEdit.Click += new System.EventHandler(this.btnSiteUrlEdit_Click);
            // 
            // groupControl1
            // 
            this.groupControl1.Controls.Add(this.gcWeb);
            this.groupControl1.Controls.Add(this.hyperLinkEdit1);
            this.groupControl1.Location = new System.Drawing.Point(8, 232);
            this.groupControl1.Name = "groupControl1";
            this.groupControl1.Size = new System.Drawing.Size(560, 150);
            this.groupControl1.TabIndex = 2;
            this.groupControl1.Text = "IIS";
            // 
            // gcWeb
            // 
            this.gcWeb.Location = new System.Drawing.Point(10, 26);
            this.gcWeb.MainView = this.gvWeb;
            this.gcWeb.Name = "gcWeb";
            this.gcWeb.Size = new System.Drawing.Size(540, 90);
            this.gcWeb.TabIndex = 0;
            this.gcWeb.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.gvWeb });
            // 
            // gvWeb
            // 
            this.gvWeb.GridControl = this.gcWeb;
            this.gvWeb.Name = "gvWeb";
            this.gvWeb.CustomRowCellEdit += new DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventHandler(this.gvWeb_CustomRowCellEdit);
            // 
            // hyperLinkEdit1
            // 
            this.hyperLinkEdit1.EditValue = "Open IIS Manager";
            this.hyperLinkEdit1.Location = new System.Drawing.Point(10, 122);
            this.hyperLinkEdit1.Name = "hyperLinkEdit1";
            this.hyperLinkEdit1.Size = new System.Drawing.Size(150, 18);
            this.hyperLinkEdit1.TabIndex = 1;
            this.hyperLinkEdit1.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.hyperLinkEdit1_OpenLink);
            // 
            // tpAbout
            // 
            this.tpAbout.Controls.Add(this.lblAbout);
            this.tpAbout.Controls.Add(this.pnlDistributor);
            this.tpAbout.Name = "tpAbout";
            this.tpAbout.Tag = "ABOUT";
            this.tpAbout.Text = "About";
            // 
            // lblAbout
            // 
            this.lblAbout.Location = new System.Drawing.Point(16, 16);
            this.lblAbout.Name = "lblAbout";
            // 
            // pnlDistributor
            // 
            this.pnlDistributor.Location = new System.Drawing.Point(16, 260);
            this.pnlDistributor.Name = "pnlDistributor";
            this.pnlDistributor.Size = new System.Drawing.Size(300, 60);
            this.pnlDistributor.TabIndex = 0;
            this.pnlDistributor.Visible = false;
            // 
            // tpHelp
            // 
            this.tpHelp.Controls.Add(this.lnkOnlineHelp);
            this.tpHelp.Controls.Add(this.lnkClientConn);
            this.tpHelp.Controls.Add(this.lnkFullText);
            this.tpHelp.Controls.Add(this.lnkOpenSupportticket);
            this.tpHelp.Controls.Add(this.lnkOthersRes);
            this.tpHelp.Controls.Add(this.lnkWhatsnew);
            this.tpHelp.Name = "tpHelp";
            this.tpHelp.Tag = "HELP";
            this.tpHelp.Text = "Help";
            // 
            // lnkOnlineHelp
            // 
            this.lnkOnlineHelp.EditValue = "Online help";
            this.lnkOnlineHelp.Location = new System.Drawing.Point(16, 16);
            this.lnkOnlineHelp.Name = "lnkOnlineHelp";
            this.lnkOnlineHelp.Size = new System.Drawing.Size(250, 18);
            this.lnkOnlineHelp.TabIndex = 0;
            this.lnkOnlineHelp.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkOnlineHelp_OpenLink);
            // 
            // lnkClientConn
            // 
            this.lnkClientConn.EditValue = "Connecting the clients";
            this.lnkClientConn.Location = new System.Drawing.Point(16, 42);
            this.lnkClientConn.Name = "lnkClientConn";
            this.lnkClientConn.Size = new System.Drawing.Size(250, 18);
            this.lnkClientConn.TabIndex = 1;
            this.lnkClientConn.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkClientConn_OpenLink);
            // 
            // lnkFullText
            // 
            this.lnkFullText.EditValue = "Full-text indexing";
            this.lnkFullText.Location = new System.Drawing.Point(16, 68);
            this.lnkFullText.Name = "lnkFullText";
            this.lnkFullText.Size = new System.Drawing.Size(250, 18);
            this.lnkFullText.TabIndex = 2;
            this.lnkFullText.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkFullText_OpenLink);
            // 
            // lnkOpenSupportticket
            // 
            this.lnkOpenSupportticket.EditValue = "Open a support ticket";
            this.lnkOpenSupportticket.Location = new System.Drawing.Point(16, 94);
            this.lnkOpenSupportticket.Name = "lnkOpenSupportticket";
            this.lnkOpenSupportticket.Size = new System.Drawing.Size(250, 18);
            this.lnkOpenSupportticket.TabIndex = 3;
            this.lnkOpenSupportticket.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkOpenSupportticket_OpenLink);
            // 
            // lnkOthersRes
            // 
            this.lnkOthersRes.EditValue = "Other resources";
            this.lnkOthersRes.Location = new System.Drawing.Point(16, 120);
            this.lnkOthersRes.Name = "lnkOthersRes";
            this.lnkOthersRes.Size = new System.Drawing.Size(250, 18);
            this.lnkOthersRes.TabIndex = 4;
            this.lnkOthersRes.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkOthersRes_OpenLink);
            // 
            // lnkWhatsnew
            // 
            this.lnkWhatsnew.EditValue = "What's new";
            this.lnkWhatsnew.Location = new System.Drawing.Point(16, 146);
            this.lnkWhatsnew.Name = "lnkWhatsnew";
            this.lnkWhatsnew.Size = new System.Drawing.Size(250, 18);
            this.lnkWhatsnew.TabIndex = 5;
            this.lnkWhatsnew.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkWhatsnew_OpenLink);
            // 
            // frmWebManager
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(780, 440);
            this.Controls.Add(this.pnlTab);
            this.Controls.Add(this.pnlTree);
            this.Name = "frmWebManager";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Web Manager";
            this.Load += new System.EventHandler(this.frmWebManager_Load);
            ((System.ComponentModel.ISupportInitialize)(this.imgIIService)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.tcMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcUser)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gdShare)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcBinding)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcWeb)).EndInit();
            this.tcMain.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

    }
}
