/*
 * Runs a one-page setup wizard that publishes a web application to the local IIS, either as a new
 * site or as an application under an existing site. On load the form lists the IIS sites into a
 * combo and into siteList. The two radio groups swap which panel is visible, and the key-up
 * handlers keep the previewed URL in step with the typed host or application name. Clicking Next
 * checks the inputs and the server through Program, loads the database settings, writes them into
 * Web.config, makes sure the shared application pool exists, creates the site or application and
 * grants folder rights. Program.appPath is the root for Web.config, the IIS physical path and the
 * granted folders.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using System.Net;


using Microsoft.Win32;
using System.IO;
using System.Xml;
using Microsoft.VisualBasic;
using System.Collections.Generic;
using System.Diagnostics;
using Microsoft.Web.Administration;

using System.Threading;

using DevExpress.XtraEditors;
using DevExpress.XtraTreeList;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Filtering;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraTreeList.Nodes.Operations;
using DevExpress.XtraTreeList.Columns;

namespace WebManager
{
    /// <summary>
    /// Modal form whose caller reads DialogResult.OK as a completed install; every other outcome
    /// leaves the form open.
    /// </summary>
    public class frmInstaller : DevExpress.XtraEditors.XtraForm
    {
        private System.ComponentModel.IContainer components = null;
        private DevExpress.XtraEditors.PanelControl pnlTop;
        private DevExpress.XtraEditors.PanelControl pnlMain;
        private DevExpress.XtraEditors.LabelControl lblConfig;
        private DevExpress.XtraEditors.PanelControl pnlExistingSite;
        private DevExpress.XtraEditors.LabelControl lblAppName;
        private DevExpress.XtraEditors.LabelControl lblExistSite;
        private DevExpress.XtraEditors.PanelControl pnlNewSite;
        private DevExpress.XtraEditors.TextEdit txtSiteName;
        private DevExpress.XtraEditors.LabelControl lblHostName;
        private DevExpress.XtraEditors.TextEdit txtServerName;
        private DevExpress.XtraEditors.LabelControl lblServerName;
        private DevExpress.XtraEditors.SimpleButton btnNext;
        private DevExpress.XtraEditors.TextEdit txtPortNo;
        private DevExpress.XtraEditors.LabelControl labelControl5;
        internal DevExpress.XtraEditors.LabelControl lblInstruction;
        private DevExpress.XtraEditors.LabelControl lblInstruction1;
        private DevExpress.XtraEditors.LabelControl lblUrl;
        private DevExpress.XtraEditors.PanelControl panelControl1;
        private DevExpress.XtraEditors.PanelControl panelControl2;
        private DevExpress.XtraEditors.LabelControl txtUrl;
        internal DevExpress.XtraEditors.PanelControl pnlExistInstanceNote;
        internal DevExpress.XtraEditors.LabelControl lblExistInstance;
        private DevExpress.XtraEditors.HyperLinkEdit lnkRefresh;
        public DevExpress.XtraEditors.RadioGroup rgExistingWebsite;
        public DevExpress.XtraEditors.RadioGroup rgNewSite;
        public DevExpress.XtraEditors.TextEdit txtApplicationName;
        public DevExpress.XtraEditors.ComboBoxEdit cmbExistingSite;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.LabelControl lblNewUrl;
        /// <summary>
        /// Shared IIS configuration handle. Several methods replace it with a fresh ServerManager,
        /// so code must use the field after those calls rather than an earlier reference.
        /// </summary>
        private ServerManager mgr;
        /// <summary>
        /// URL built from the selected existing site's binding, ending in '/' plus the application
        /// name. The application-name key-up handler cuts it at the last '/' to rebuild the
        /// preview.
        /// </summary>
        private String URL;
        private String NewURL;
        private String keyPres;
        /// <summary>
        /// Public URL of the installed application, written to Web.config as SiteName.
        /// btnNext_Click must set it before ReadWriteWebconfig runs.
        /// </summary>
        private String strSelectedSite;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Most text, sizes and positions come from the form's resource file through
        /// ApplyResources. The handlers for the radio groups, combo, refresh link, key-up boxes,
        /// Next button and Load are wired here.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmInstaller));
            this.pnlMain = new DevExpress.XtraEditors.PanelControl();
            this.panelControl2 = new DevExpress.XtraEditors.PanelControl();
            this.rgExistingWebsite = new DevExpress.XtraEditors.RadioGroup();
            this.rgNewSite = new DevExpress.XtraEditors.RadioGroup();
            this.pnlNewSite = new DevExpress.XtraEditors.PanelControl();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.lblNewUrl = new DevExpress.XtraEditors.LabelControl();
            this.pnlExistInstanceNote = new DevExpress.XtraEditors.PanelControl();
            this.lblExistInstance = new DevExpress.XtraEditors.LabelControl();
            this.txtPortNo = new DevExpress.XtraEditors.TextEdit();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.txtSiteName = new DevExpress.XtraEditors.TextEdit();
            this.lblHostName = new DevExpress.XtraEditors.LabelControl();
            this.pnlExistingSite = new DevExpress.XtraEditors.PanelControl();
            this.lnkRefresh = new DevExpress.XtraEditors.HyperLinkEdit();
            this.txtUrl = new DevExpress.XtraEditors.LabelControl();
            this.lblUrl = new DevExpress.XtraEditors.LabelControl();
            this.lblInstruction = new DevExpress.XtraEditors.LabelControl();
            this.txtApplicationName = new DevExpress.XtraEditors.TextEdit();
            this.lblAppName = new DevExpress.XtraEditors.LabelControl();
            this.cmbExistingSite = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lblExistSite = new DevExpress.XtraEditors.LabelControl();
            this.panelControl1 = new DevExpress.XtraEditors.PanelControl();
            this.lblInstruction1 = new DevExpress.XtraEditors.LabelControl();
            this.txtServerName = new DevExpress.XtraEditors.TextEdit();
            this.lblServerName = new DevExpress.XtraEditors.LabelControl();
            this.btnNext = new DevExpress.XtraEditors.SimpleButton();
            this.lblConfig = new DevExpress.XtraEditors.LabelControl();
            this.pnlTop = new DevExpress.XtraEditors.PanelControl();
            ((System.ComponentModel.ISupportInitialize)(this.pnlMain)).BeginInit();
            this.pnlMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl2)).BeginInit();
            this.panelControl2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.rgExistingWebsite.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgNewSite.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlNewSite)).BeginInit();
            this.pnlNewSite.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlExistInstanceNote)).BeginInit();
            this.pnlExistInstanceNote.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPortNo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSiteName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlExistingSite)).BeginInit();
            this.pnlExistingSite.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lnkRefresh.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtApplicationName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbExistingSite.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl1)).BeginInit();
            this.panelControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtServerName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTop)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.pnlMain.Controls.Add(this.panelControl2);
            this.pnlMain.Controls.Add(this.panelControl1);
            this.pnlMain.Controls.Add(this.btnNext);
            this.pnlMain.Controls.Add(this.lblConfig);
            resources.ApplyResources(this.pnlMain, "pnlMain");
            this.pnlMain.Name = "pnlMain";
            // 
            // panelControl2
            // 
            this.panelControl2.Controls.Add(this.rgExistingWebsite);
            this.panelControl2.Controls.Add(this.rgNewSite);
            this.panelControl2.Controls.Add(this.pnlExistingSite);
            this.panelControl2.Controls.Add(this.pnlNewSite);
            resources.ApplyResources(this.panelControl2, "panelControl2");
            this.panelControl2.Name = "panelControl2";
            // 
            // rgExistingWebsite
            // 
            resources.ApplyResources(this.rgExistingWebsite, "rgExistingWebsite");
            this.rgExistingWebsite.Name = "rgExistingWebsite";
            this.rgExistingWebsite.Properties.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("rgExistingWebsite.Properties.Appearance.BackColor")));
            this.rgExistingWebsite.Properties.Appearance.Options.UseBackColor = true;
            this.rgExistingWebsite.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rgExistingWebsite.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgExistingWebsite.Properties.Items"), resources.GetString("rgExistingWebsite.Properties.Items1"))});
            this.rgExistingWebsite.SelectedIndexChanged += new System.EventHandler(this.rgExistingWebsite_SelectedIndexChanged);
            // 
            // rgNewSite
            // 
            resources.ApplyResources(this.rgNewSite, "rgNewSite");
            this.rgNewSite.Name = "rgNewSite";
            this.rgNewSite.Properties.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("rgNewSite.Properties.Appearance.BackColor")));
            this.rgNewSite.Properties.Appearance.Options.UseBackColor = true;
            this.rgNewSite.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rgNewSite.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgNewSite.Properties.Items"), resources.GetString("rgNewSite.Properties.Items1"))});
            this.rgNewSite.SelectedIndexChanged += new System.EventHandler(this.rgNewSite_SelectedIndexChanged);
            // 
            // pnlNewSite
            // 
            this.pnlNewSite.Controls.Add(this.labelControl1);
            this.pnlNewSite.Controls.Add(this.lblNewUrl);
            this.pnlNewSite.Controls.Add(this.pnlExistInstanceNote);
            this.pnlNewSite.Controls.Add(this.txtPortNo);
            this.pnlNewSite.Controls.Add(this.labelControl5);
            this.pnlNewSite.Controls.Add(this.txtSiteName);
            this.pnlNewSite.Controls.Add(this.lblHostName);
            resources.ApplyResources(this.pnlNewSite, "pnlNewSite");
            this.pnlNewSite.Name = "pnlNewSite";
            // 
            // labelControl1
            // 
            resources.ApplyResources(this.labelControl1, "labelControl1");
            this.labelControl1.Name = "labelControl1";
            // 
            // lblNewUrl
            // 
            this.lblNewUrl.Appearance.Font = ((System.Drawing.Font)(resources.GetObject("lblNewUrl.Appearance.Font")));
            resources.ApplyResources(this.lblNewUrl, "lblNewUrl");
            this.lblNewUrl.Name = "lblNewUrl";
            // 
            // pnlExistInstanceNote
            // 
            this.pnlExistInstanceNote.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("pnlExistInstanceNote.Appearance.BackColor")));
            this.pnlExistInstanceNote.Appearance.Options.UseBackColor = true;
            this.pnlExistInstanceNote.Controls.Add(this.lblExistInstance);
            resources.ApplyResources(this.pnlExistInstanceNote, "pnlExistInstanceNote");
            this.pnlExistInstanceNote.LookAndFeel.UseDefaultLookAndFeel = false;
            this.pnlExistInstanceNote.LookAndFeel.UseWindowsXPTheme = true;
            this.pnlExistInstanceNote.Name = "pnlExistInstanceNote";
            // 
            // lblExistInstance
            // 
            this.lblExistInstance.AllowHtmlString = true;
            this.lblExistInstance.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("lblExistInstance.Appearance.BackColor")));
            this.lblExistInstance.Appearance.Font = ((System.Drawing.Font)(resources.GetObject("lblExistInstance.Appearance.Font")));
            this.lblExistInstance.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top;
            this.lblExistInstance.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
            resources.ApplyResources(this.lblExistInstance, "lblExistInstance");
            this.lblExistInstance.Name = "lblExistInstance";
            // 
            // txtPortNo
            // 
            resources.ApplyResources(this.txtPortNo, "txtPortNo");
            this.txtPortNo.Name = "txtPortNo";
            // 
            // labelControl5
            // 
            resources.ApplyResources(this.labelControl5, "labelControl5");
            this.labelControl5.Name = "labelControl5";
            // 
            // txtSiteName
            // 
            resources.ApplyResources(this.txtSiteName, "txtSiteName");
            this.txtSiteName.Name = "txtSiteName";
            this.txtSiteName.KeyUp += new System.Windows.Forms.KeyEventHandler(this.txtSiteName_KeyUp);
            // 
            // lblHostName
            // 
            resources.ApplyResources(this.lblHostName, "lblHostName");
            this.lblHostName.Name = "lblHostName";
            // 
            // pnlExistingSite
            // 
            this.pnlExistingSite.Controls.Add(this.lnkRefresh);
            this.pnlExistingSite.Controls.Add(this.txtUrl);
            this.pnlExistingSite.Controls.Add(this.lblUrl);
            this.pnlExistingSite.Controls.Add(this.lblInstruction);
            this.pnlExistingSite.Controls.Add(this.txtApplicationName);
            this.pnlExistingSite.Controls.Add(this.lblAppName);
            this.pnlExistingSite.Controls.Add(this.cmbExistingSite);
            this.pnlExistingSite.Controls.Add(this.lblExistSite);
            resources.ApplyResources(this.pnlExistingSite, "pnlExistingSite");
            this.pnlExistingSite.Name = "pnlExistingSite";
            // 
            // lnkRefresh
            // 
            resources.ApplyResources(this.lnkRefresh, "lnkRefresh");
            this.lnkRefresh.Name = "lnkRefresh";
            this.lnkRefresh.Properties.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("lnkRefresh.Properties.Appearance.BackColor")));
            this.lnkRefresh.Properties.Appearance.Options.UseBackColor = true;
            this.lnkRefresh.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.lnkRefresh.Properties.StartKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Space);
            this.lnkRefresh.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkRefresh_OpenLink);
            // 
            // txtUrl
            // 
            this.txtUrl.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("txtUrl.Appearance.BackColor")));
            this.txtUrl.Appearance.Font = ((System.Drawing.Font)(resources.GetObject("txtUrl.Appearance.Font")));
            resources.ApplyResources(this.txtUrl, "txtUrl");
            this.txtUrl.Name = "txtUrl";
            // 
            // lblUrl
            // 
            resources.ApplyResources(this.lblUrl, "lblUrl");
            this.lblUrl.Name = "lblUrl";
            // 
            // lblInstruction
            // 
            this.lblInstruction.AllowHtmlString = true;
            resources.ApplyResources(this.lblInstruction, "lblInstruction");
            this.lblInstruction.Name = "lblInstruction";
            // 
            // txtApplicationName
            // 
            resources.ApplyResources(this.txtApplicationName, "txtApplicationName");
            this.txtApplicationName.Name = "txtApplicationName";
            this.txtApplicationName.KeyUp += new System.Windows.Forms.KeyEventHandler(this.txtApplicationName_KeyUp);
            // 
            // lblAppName
            // 
            resources.ApplyResources(this.lblAppName, "lblAppName");
            this.lblAppName.Name = "lblAppName";
            // 
            // cmbExistingSite
            // 
            resources.ApplyResources(this.cmbExistingSite, "cmbExistingSite");
            this.cmbExistingSite.Name = "cmbExistingSite";
            this.cmbExistingSite.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbExistingSite.Properties.Buttons"))))});
            this.cmbExistingSite.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            this.cmbExistingSite.SelectedValueChanged += new System.EventHandler(this.cmbExistingSite_SelectedValueChanged);
            // 
            // lblExistSite
            // 
            resources.ApplyResources(this.lblExistSite, "lblExistSite");
            this.lblExistSite.Name = "lblExistSite";
            // 
            // panelControl1
            // 
            this.panelControl1.Controls.Add(this.lblInstruction1);
            this.panelControl1.Controls.Add(this.txtServerName);
            this.panelControl1.Controls.Add(this.lblServerName);
            resources.ApplyResources(this.panelControl1, "panelControl1");
            this.panelControl1.Name = "panelControl1";
            // 
            // lblInstruction1
            // 
            resources.ApplyResources(this.lblInstruction1, "lblInstruction1");
            this.lblInstruction1.Name = "lblInstruction1";
            // 
            // txtServerName
            // 
            resources.ApplyResources(this.txtServerName, "txtServerName");
            this.txtServerName.Name = "txtServerName";
            // 
            // lblServerName
            // 
            resources.ApplyResources(this.lblServerName, "lblServerName");
            this.lblServerName.Name = "lblServerName";
            // 
            // btnNext
            // 
            resources.ApplyResources(this.btnNext, "btnNext");
            this.btnNext.Name = "btnNext";
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // lblConfig
            // 
            resources.ApplyResources(this.lblConfig, "lblConfig");
            this.lblConfig.Name = "lblConfig";
            // 
            // pnlTop
            // 
            this.pnlTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.pnlTop.ContentImage = global::WebManager.Properties.Resources.webbanner_setup;
            resources.ApplyResources(this.pnlTop, "pnlTop");
            this.pnlTop.Name = "pnlTop";
            // 
            // frmInstaller
            // 
            this.AcceptButton = this.btnNext;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.pnlMain);
            this.Controls.Add(this.pnlTop);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmInstaller";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.TopMost = true;
            this.Load += new System.EventHandler(this.frmInstaller_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnlMain)).EndInit();
            this.pnlMain.ResumeLayout(false);
            this.pnlMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl2)).EndInit();
            this.panelControl2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.rgExistingWebsite.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgNewSite.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlNewSite)).EndInit();
            this.pnlNewSite.ResumeLayout(false);
            this.pnlNewSite.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlExistInstanceNote)).EndInit();
            this.pnlExistInstanceNote.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtPortNo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSiteName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlExistingSite)).EndInit();
            this.pnlExistingSite.ResumeLayout(false);
            this.pnlExistingSite.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lnkRefresh.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtApplicationName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbExistingSite.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl1)).EndInit();
            this.panelControl1.ResumeLayout(false);
            this.panelControl1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtServerName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTop)).EndInit();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Upper-cased names of the IIS sites, used for a case-insensitive duplicate check before a
        /// new site is created.
        /// </summary>
        System.Collections.ArrayList siteList = new System.Collections.ArrayList();
        /// <summary>
        /// Name of the IIS site being targeted, written to Web.config as WebSite; it stays empty
        /// until Next picks a branch.
        /// </summary>
        String webSite = "";
        public frmInstaller()
        {
            InitializeComponent();
        }

        private void rgNewSite_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                if (rgNewSite.SelectedIndex == 0)
                {

                    // Setting -1 raises rgExistingWebsite_SelectedIndexChanged, which changes
                    // nothing because its index is not 0.
                    rgExistingWebsite.SelectedIndex = -1;
                    pnlNewSite.Visible = true;
                    pnlNewSite.BringToFront();

                    pnlExistingSite.Visible = false;
                    pnlExistingSite.SendToBack();
                    NewURL = "http://" + txtSiteName.Text;
                    lblNewUrl.Text = NewURL;

                }
            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
            }

        }
        /// <summary>
        /// Index 0 clears rgNewSite and swaps panel visibility. An index of -1, set by the other
        /// handler, falls through without change.
        /// </summary>
        private void rgExistingWebsite_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                if (rgExistingWebsite.SelectedIndex == 0)
                {

                    rgNewSite.SelectedIndex = -1;

                    pnlExistingSite.Visible = true;
                    pnlNewSite.Visible = false;

                }
            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
            }

        }

        /// <summary>
        /// Selects existing-site mode first, then fills the combo and siteList from IIS. Selecting
        /// index 0 fires cmbExistingSite_SelectedValueChanged, which builds the first URL preview.
        /// Any failure, such as no access to IIS configuration, is only logged and the form stays
        /// open.
        /// </summary>
        private void frmInstaller_Load(object sender, EventArgs e)
        {
            try
            {
                Program.WriteLog("Melranex web Setup configure wizard start");
                Program.Applocation();
                Program.LoadApplicationIcon(this);
                rgExistingWebsite.SelectedIndex = 0;
                // This local ServerManager shadows the field and serves only the listing.
                ServerManager mgr = new ServerManager();
                foreach (Site oSite in mgr.Sites)
                {
                    cmbExistingSite.Properties.Items.Add(oSite.Name);
                    siteList.Add(oSite.Name.ToUpper());
                }
                if (cmbExistingSite.Properties.Items.Count > 0)
                {
                    cmbExistingSite.SelectedIndex = 0;
                }
                // Default host for the new-site option; a value equal to the machine name is later
                // swapped for the machine's first DNS address.
                txtSiteName.Text = Environment.MachineName;
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }

        /// <summary>
        /// Looks for aspnet_regiis.exe under the first Framework or Framework64 subfolder of
        /// Windows\Microsoft.NET whose name starts with "v4.", then starts it hidden with -ir and
        /// does not wait for it to exit. If no v4 folder matches, the path stays on the Framework
        /// folder itself, and the failed start is logged.
        /// </summary>
        private void registerIIS()
        {

            try
            {

                String RegistrationToolPath = Environment.GetFolderPath(Environment.SpecialFolder.Windows) + "\\Microsoft.NET";
                if (is64Bit())
                {
                    RegistrationToolPath += "\\Framework64";
                }
                else
                {
                    RegistrationToolPath += "\\Framework";
                }
                DirectoryInfo dir = new DirectoryInfo(RegistrationToolPath);
                // Directory order from GetDirectories decides which folder is used when more than
                // one v4 folder matches.
                foreach (DirectoryInfo folder in dir.GetDirectories())
                {
                    if (folder.Name.StartsWith("v4."))
                    {
                        RegistrationToolPath = folder.FullName;
                        break;
                    }
                }
                RegistrationToolPath += "\\aspnet_regiis.exe";


                Process process = new Process();
                ProcessStartInfo ps = new ProcessStartInfo();
                ps.WindowStyle = ProcessWindowStyle.Hidden;
                ps.FileName = RegistrationToolPath;
                ps.Arguments = "-ir";
                process.StartInfo = ps;
                process.Start();

            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }

        /// <summary>
        /// Reports 64-bit when the ProgramFiles(x86) environment variable is set at all.
        /// </summary>
        public bool is64Bit()
        {
            bool is64Bit = false;
            if (Environment.GetEnvironmentVariable("ProgramFiles(x86)") != null
               || !String.IsNullOrEmpty(Environment.GetEnvironmentVariable("ProgramFiles(x86)")))
            {
                is64Bit = true;
            }

            return is64Bit;
        }




        /// <summary>
        /// Performs the whole install in a fixed order: start ASP.NET registration, check the
        /// inputs, connect to and validate the server, load the database settings, create the site
        /// or application, grant folder rights, and close with OK. A failed check shows a resource
        /// message, focuses the offending box and returns with the dialog still open. An unexpected
        /// exception is logged, and the dialog also stays open.
        /// </summary>
        private void btnNext_Click(object sender, EventArgs e)
        {
            try
            {
                // Runs before any check, so it is started on every click, including clicks that
                // then fail validation.
                registerIIS();
                //check server name
                if (txtServerName.Text.Trim() == "")
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(WebManager.Properties.Resources.msg1, WebManager.Properties.Resources.msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    txtServerName.Focus();
                    return;
                }
                //check port no
                if (txtPortNo.Text.Trim() == "")
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(WebManager.Properties.Resources.msg2, WebManager.Properties.Resources.msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    txtPortNo.Focus();
                    return;

                }
                // InitilizeConn sets Program.strConnectMode; Disconnect or Logoff means the named
                // server could not be used.
                Program.InitilizeConn(txtServerName.Text.Trim());
                if (Program.strConnectMode == Program.ConnMode.Disconnect || Program.strConnectMode == Program.ConnMode.Logoff)
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(WebManager.Properties.Resources.msg3, WebManager.Properties.Resources.msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    txtServerName.Focus();
                    Program.WriteLog("Cannot connect to specified Melranex server");
                    return;
                }

                if (!Program.Enterprise_Validate(txtServerName.Text.Trim()))
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(WebManager.Properties.Resources.msg6, WebManager.Properties.Resources.msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    txtServerName.Focus();
                    Program.WriteLog("Not valid web setup Enterprise validation return false");
                    return;
                }

                // DATABASEINFORMATION fills an array that is read by position: database name, SQL
                // instance, stored password and the value kept in Program.AD. A false return and a
                // null array get the same connection message. An array shorter than four entries
                // throws and is logged by the outer catch.
                string[] strarrTemp = null;
                if (Program.DATABASEINFORMATION(ref strarrTemp))
                {
                    if (strarrTemp != null)
                    {
                        Program.dbName = strarrTemp[0].ToString();
                        Program.SQLinstaceName = strarrTemp[1].ToString();
                        if (strarrTemp[2].ToString() != "")
                        {
                            // Only a non-empty stored password is decrypted; otherwise
                            // Program.DBpwd keeps whatever it held before.
                            Program.DBpwd = DVCommon.ComFunctions.Decrypt(strarrTemp[2].ToString(), "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192);
                        }
                        Program.AD = strarrTemp[3].ToString();
                    }
                    else
                    {
                        DevExpress.XtraEditors.XtraMessageBox.Show(WebManager.Properties.Resources.msg3, WebManager.Properties.Resources.msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        txtServerName.Focus();
                        Program.WriteLog("Cannot connect to specified Melranex server because Melranex can't find database information");
                        return;
                    }
                }
                else
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(WebManager.Properties.Resources.msg3, WebManager.Properties.Resources.msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    txtServerName.Focus();
                    Program.WriteLog("Cannot connect to specified Melranex server because Melranex can't find database information");
                    return;
                }

                // New-site mode uses a fixed site name. If an existing site already has that name,
                // compared case-insensitively, the install stops with msg4.
                if (rgNewSite.SelectedIndex == 0)
                {
                    webSite = "MelranexWeb";
                    if (siteList.Contains(webSite.ToUpper()))
                    {
                        DevExpress.XtraEditors.XtraMessageBox.Show(WebManager.Properties.Resources.msg4, WebManager.Properties.Resources.msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    else
                    {
                        strSelectedSite = lblNewUrl.Text;
                        if (txtPortNo.Text.Trim() != "80")
                            strSelectedSite += ":" + txtPortNo.Text.Trim();
                        // Web.config is written before IIS is touched, so a later IIS failure
                        // leaves the configuration already updated.
                        ReadWriteWebconfig();
                        mgr = new ServerManager();
                        // addApplicationPool commits and then replaces mgr. The site must
                        // therefore be added after this call and through the field.
                        addApplicationPool();
                        String str = "";
                        if (txtSiteName.Text.Trim().ToUpper().Contains("LOCALHOST") || txtSiteName.Text.Contains("127.0.0.1") || txtSiteName.Text.Trim() == Environment.MachineName)
                        {
                            str = System.Net.Dns.GetHostByName(Environment.MachineName).AddressList[0].ToString();
                        }
                        else
                        {
                            str = txtSiteName.Text;
                        }
                        // Binding information has the form address:port:host, and "*" listens on
                        // every address. The site's physical path is Program.appPath.
                        Site oSite = mgr.Sites.Add(webSite, "http", "*:" + txtPortNo.Text + ":" + str, Program.appPath);
                        // New applications under this site default to the shared pool that
                        // addApplicationPool ensures.
                        oSite.ApplicationDefaults.ApplicationPoolName = "MelranexAppPool";
                        mgr.CommitChanges();
                    }
                }
                else if (rgExistingWebsite.SelectedIndex == 0)
                {
                    String strPort = "";
                    String strProtocol = "";
                    try
                    {
                        // Existing-site mode starts from the previewed URL and then puts the
                        // binding's port into it when that port is not the default.
                        strSelectedSite = txtUrl.Text;
                        mgr = new ServerManager();
                        webSite = cmbExistingSite.Text;
                        // Site names are compared case-insensitively. When a site has several
                        // bindings, the port and protocol of the last one win.
                        foreach (Site site in mgr.Sites)
                        {
                            if (site.Name.ToUpper() == cmbExistingSite.Text.ToUpper())
                            {
                                BindingCollection sitebindings = site.Bindings;
                                foreach (Microsoft.Web.Administration.Binding sitebinding in sitebindings)
                                {
                                    strPort = sitebinding.EndPoint.Port.ToString();
                                    strProtocol = sitebinding.Protocol.ToString();
                                }
                            }
                        }

                        if (strPort.ToString() != "80" && strProtocol == "http")
                        {
                            strSelectedSite = new UriBuilder(strSelectedSite) { Port = Convert.ToInt32(strPort) }.ToString();
                        }
                        else if (strPort != "443" && strProtocol == "https")
                        {
                            strSelectedSite = new UriBuilder(strSelectedSite) { Port = Convert.ToInt32(strPort) }.ToString();
                        }
                        ReadWriteWebconfig();
                        addApplicationPool();
                        // The application path is "/" plus the trimmed name, mapped to
                        // Program.appPath, under the site named by the combo text.
                        mgr.Sites[cmbExistingSite.Text].Applications.Add("/" + txtApplicationName.Text.Trim(), Program.appPath);
                        Microsoft.Web.Administration.Application app = mgr.Sites[cmbExistingSite.Text].Applications["/" + txtApplicationName.Text.Trim()];
                        app.ApplicationPoolName = "MelranexAppPool";
                        mgr.CommitChanges();
                    }
                    catch (Exception exp)
                    {
                        // Only IIS's duplicate-path error becomes msg5, matched on the exact
                        // message text. Every other failure is rethrown to the outer catch, which
                        // logs it.
                        if (exp.Message.ToString() == "The specified path already exists.")
                        {
                            DevExpress.XtraEditors.XtraMessageBox.Show(WebManager.Properties.Resources.msg5, WebManager.Properties.Resources.msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                            Program.WriteLog("The specified path already exists.");
                            return;
                        }
                        throw;
                    }
                }
                // Also reached when neither option is selected; in that case nothing was written
                // to Web.config or IIS.
                folderRight();
                // Setting DialogResult closes the modal form and reports success to the caller.
                this.DialogResult = DialogResult.OK;
            }
            catch (Exception exp)
            {
                Program.WriteLog("Fail to create a web-site");
                Program.WriteLog(exp.ToString());
            }


        }

        /// <summary>
        /// Builds Program.ConnectionString from the loaded settings, stores a new DB helper in
        /// Program.objDB and reads DBVERSION from row 1 of SETTING. It returns true only for the
        /// exact text "6.0" and shows message A178 for any other value. Any exception, including a
        /// null scalar, makes it return false.
        /// </summary>
        private bool checkDBversion()
        {
            string strDBVersion = "";
            try
            {
                // Connect Timeout=0 lets the connection attempt wait without limit.
                Program.ConnectionString = @"Data Source=" + Program.SQLinstaceName + ";Initial Catalog=" + Program.dbName + ";User Id=DVSBSA;Password=" + Program.DBpwd + ";Connect Timeout=0";
                Program.objDB = new DBOperation.clsSQLDBOperation(Program.ConnectionString);
                strDBVersion = Program.objDB.cmdExecuteScalar("SELECT DBVERSION FROM SETTING WHERE SR_NO=1", false).ToString();
                if (string.IsNullOrEmpty(strDBVersion) || strDBVersion != "6.0")
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(Program.Message("A178").ToString(), DVCommon.ModMain.strDVTitleWeb.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return false;
                }
                return true;
            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
                return false;
            }
        }

        /// <summary>
        /// Writes the install settings into Web.config under Program.appPath through
        /// Program.setXmlNode: appSettings entries keyed by "key" with a "value", and the
        /// connection string under connectionStrings keyed by "name". It reads strSelectedSite,
        /// webSite and the radio state, so callers set those first. A failure part way through is
        /// logged and leaves the earlier entries written.
        /// </summary>
        private void ReadWriteWebconfig()
        {
            try
            {
                Program.setXmlNode("add", "AppPath", Program.appPath, "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                Program.setXmlNode("add", "DocsServer", txtServerName.Text.Trim(), "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                // Records "True" only when the new-site option was chosen.
                Program.setXmlNode("add", "InstallbyUs", rgNewSite.SelectedIndex == 0 ? "True" : "False", "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");

                Program.setXmlNode("add", "ConnStr", @"Data Source=" + Program.SQLinstaceName + ";Initial Catalog=" + Program.dbName + ";connect timeout=0;MultipleActiveResultSets=True;User ID=DVSBSA;Password=" + Program.DBpwd + "", "configuration/connectionStrings", "name", "connectionString", Program.appPath + "\\Web.config");

                Program.setXmlNode("add", "SiteName", strSelectedSite, "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                Program.setXmlNode("add", "RemeberMe", "False", "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                Program.setXmlNode("add", "MaxSize", "20971520", "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                Program.setXmlNode("add", "MaxFileCount", "20", "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                Program.setXmlNode("add", "WebSite", webSite, "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
            }
            catch (Exception exp)
            {
                Program.WriteLog("Error while read-write configuration file" + exp.ToString());
            }
        }

        /// <summary>
        /// Returns true when a child of configuration/connectionStrings in Web.config has a name
        /// attribute equal to strKey, compared case-sensitively. Loading happens outside the try,
        /// so a missing or malformed file throws to the caller. A child without a name attribute
        /// makes the loop throw, which returns false.
        /// </summary>
        public bool KeyExistsConnectionString(string strKey)
        {
            XmlDocument objXMLDocument = new XmlDocument();
            objXMLDocument.Load(Program.appPath + "\\Web.config");
            XmlNode objXMLNode = objXMLDocument.SelectSingleNode("configuration/connectionStrings");
            try
            {
                foreach (XmlNode objXMLChildNode in objXMLNode)
                {

                    if (objXMLChildNode.Attributes["name"].Value == strKey)
                        return true;
                }
                return false;
            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
                return false;
            }
        }

        /// <summary>
        /// Ensures the shared pool exists. If a pool with that name is found (compared
        /// case-insensitively), it returns without changing that pool's settings. Otherwise it
        /// creates an integrated-pipeline .NET v4.0 pool that runs under its own pool identity, may
        /// load 32-bit code on 64-bit Windows, uses one worker process and has a 20-minute idle
        /// timeout, and then commits.
        /// </summary>
        private void addApplicationPool()
        {
            try
            {
                mgr = new ServerManager();

                try
                {
                    // A failure while listing pools is only logged, and creation is still
                    // attempted.
                    foreach (ApplicationPool oApppool in mgr.ApplicationPools)
                    {
                        if (oApppool.Name.ToUpper() == "MelranexAppPool".ToUpper())
                        {
                            Program.WriteLog("Application pool is already exist");
                            return;

                        }
                    }
                }
                catch (Exception exp)
                {

                    Program.WriteLog(exp.ToString());
                }
                ApplicationPool oApplicationPool = mgr.ApplicationPools.Add("MelranexAppPool");
                oApplicationPool.AutoStart = true;
                oApplicationPool.ManagedPipelineMode = Microsoft.Web.Administration.ManagedPipelineMode.Integrated;
                oApplicationPool.Enable32BitAppOnWin64 = true;
                oApplicationPool.ManagedRuntimeVersion = "v4.0";
                oApplicationPool.ProcessModel.IdentityType = ProcessModelIdentityType.ApplicationPoolIdentity;
                oApplicationPool.ProcessModel.LoadUserProfile = true;
                oApplicationPool.ProcessModel.IdleTimeout = TimeSpan.FromMinutes(20);
                oApplicationPool.ProcessModel.MaxProcesses = 1;

                mgr.CommitChanges();
                // A committed ServerManager is read-only: the caller's site or application goes on a new one.
                mgr = new ServerManager();
            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
            }
        }
        private void cmbExistingSite_SelectedValueChanged(object sender, EventArgs e)
        {
            try
            {
                mgr = new ServerManager();
                String str = "";
                SiteCollection oSiteCollection = mgr.Sites;
                txtApplicationName.Text = "Docs";

                foreach (Microsoft.Web.Administration.Binding b in oSiteCollection[cmbExistingSite.Text].Bindings)
                {
                    if (b.Host == "" || b.Host.ToUpper() == "LOCALHOST" || b.Host == "127.0.0.1" || txtSiteName.Text.Trim() == Environment.MachineName)
                    {
                        System.Net.IPHostEntry ipHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName());
                        str = System.Net.Dns.GetHostByName(Environment.MachineName).AddressList[0].ToString();
                    }
                    else
                    {
                        str = b.Host.ToString();
                    }
                    URL = b.Protocol + "://" + str + "/" + txtApplicationName.Text;
                    txtUrl.Text = URL;
                }

            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
            }

        }

        /// <summary>
        /// Reloads the sites from a fresh ServerManager and reselects the first one, which rebuilds
        /// the URL preview. siteList is appended to rather than cleared, so earlier names stay in
        /// the duplicate check.
        /// </summary>
        private void lnkRefresh_OpenLink(object sender, DevExpress.XtraEditors.Controls.OpenLinkEventArgs e)
        {
            try
            {
                cmbExistingSite.Properties.Items.Clear();
                mgr = new ServerManager();
                foreach (Site oSite in mgr.Sites)
                {
                    cmbExistingSite.Properties.Items.Add(oSite.Name);
                    siteList.Add(oSite.Name.ToUpper());
                }
                if (cmbExistingSite.Properties.Items.Count > 0)
                {
                    cmbExistingSite.SelectedIndex = 0;
                }

            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
            }
        }


        private void txtApplicationName_KeyUp(object sender, KeyEventArgs e)
        {
            try
            {
                if (txtApplicationName.Text == "")
                {
                    txtUrl.Text = URL.Substring(0, URL.LastIndexOf("/") + 1);

                }
                else if (keyPres == "\b")
                {
                    txtUrl.Text = txtUrl.Text.Remove(txtUrl.Text.Length - 1);
                }
                else
                {
                    txtUrl.Text = URL.Substring(0, URL.LastIndexOf("/") + 1) + txtApplicationName.Text;
                }
            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
            }
        }

        private void txtSiteName_KeyUp(object sender, KeyEventArgs e)
        {
            try
            {
                if (txtSiteName.Text == "")
                {
                    lblNewUrl.Text = NewURL.Substring(0, NewURL.LastIndexOf("//") + 2);
                }
                else if (keyPres == "\b")
                {
                    lblNewUrl.Text = lblNewUrl.Text.Remove(lblUrl.Text.Length - 1);
                }
                else if (txtSiteName.Text.Trim().ToUpper().Contains("LOCALHOST") || txtSiteName.Text.Contains("127.0.0.1") || txtSiteName.Text.Trim() == Environment.MachineName)
                {
                    lblNewUrl.Text = NewURL.Substring(0, NewURL.LastIndexOf("/") + 1) + System.Net.Dns.GetHostByName(Environment.MachineName).AddressList[0].ToString();
                }
                else
                {
                    lblNewUrl.Text = NewURL.Substring(0, NewURL.LastIndexOf("/") + 1) + txtSiteName.Text;
                }
            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
            }
        }

        /// <summary>
        /// Starts icacls three times to grant the Users group write access, inherited by files and
        /// subfolders, on the Temp, Upload and Log folders under Program.appPath. /grant:r replaces
        /// the existing explicit grants for Users instead of adding to them. The runs are started
        /// one after another without waiting, and a failure to start one is logged and skips the
        /// ones after it.
        /// </summary>
        private void folderRight()
        {
            try
            {
                Process oProcess = new Process();
                ProcessStartInfo ps = new ProcessStartInfo();
                ps.WindowStyle = ProcessWindowStyle.Maximized;
                ps.CreateNoWindow = true;
                ps.UseShellExecute = false;
                oProcess.StartInfo.FileName = "Icacls.exe";

                oProcess.StartInfo.Arguments = "\"" + Program.appPath + "\\Temp\"  /grant:r Users:(OI)(CI)W";
                oProcess.Start();

                oProcess = new Process();
                ps = new ProcessStartInfo();
                ps.WindowStyle = ProcessWindowStyle.Hidden;
                ps.CreateNoWindow = true;
                ps.UseShellExecute = false;
                oProcess.StartInfo.FileName = "Icacls.exe";
                oProcess.StartInfo.Arguments = "\"" + Program.appPath + "\\Upload\"  /grant:r Users:(OI)(CI)W";
                oProcess.Start();
              
                oProcess = new Process();
                ps = new ProcessStartInfo();
                ps.WindowStyle = ProcessWindowStyle.Hidden;
                ps.CreateNoWindow = true;
                ps.UseShellExecute = false;
                oProcess.StartInfo.FileName = "Icacls.exe";
                oProcess.StartInfo.Arguments = "\"" + Program.appPath + "\\Log\"  /grant:r Users:(OI)(CI)W";
                oProcess.Start();
                
            }
            catch (Exception exp)
            {
                Program.WriteLog(exp.ToString());
            }
        }
    }
}
