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

    }
}
