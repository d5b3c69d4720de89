/*
 * Fills the web manager form from the application's Web.config, from IIS and from the database,
 * and relabels the navigation tree from string resources. The constructor swaps known English
 * captions on top-level tree nodes for localized ones. Load reads each setting with
 * Program.getXmlNode, splits the configured site URL into address and port, and fills the binding
 * grid through getWebsiteBindingInfo. IISConfiguration binds the service grid to IIServiceTable,
 * which asks getServiceStatus for each state; each IIS query opens a new ServerManager and keeps
 * it in mgr. Every method catches its own exceptions, and all but getWebSitePortno write them to
 * the log.
 */
namespace WebManager
{
    using DevExpress.Utils;
    using DevExpress.XtraEditors;
    using DevExpress.XtraEditors.DXErrorProvider;
    using DevExpress.XtraEditors.Repository;
    using DevExpress.XtraGrid;
    using DevExpress.XtraGrid.Views.Base;
    using DevExpress.XtraGrid.Views.Grid;
    using DevExpress.XtraTab;
    using DevExpress.XtraTab.Registrator;
    using DevExpress.XtraTreeList;
    using DevExpress.XtraTreeList.Columns;
    using DevExpress.XtraTreeList.Nodes;
    using Microsoft.Win32;
    using Microsoft.Web.Administration;
    using System;
    using System.Data;
    using System.Windows.Forms;

    public partial class frmWebManager : XtraForm
    {
        /// <summary>
        /// Starts true and is cleared only after Load has assigned spMaxFile and spSession, so code
        /// reading it can tell those first assignments from later edits.
        /// </summary>
        private bool blnSpinFirstClick = true;

        public frmWebManager()
        {
            this.InitializeComponent();
            // The custom skin registrator is added to the default paint styles, and the forced
            // look-and-feel change afterwards makes existing controls pick it up.
            PaintStyleCollection.DefaultPaintStyles.Add(new CustomSkinViewInfoRegistrator());
            DevExpress.LookAndFeel.LookAndFeelHelper.ForceDefaultLookAndFeelChanged();
            try
            {
                // Only top-level nodes are visited; column 0 holds the caption, and captions not
                // matched below keep their design-time text.
                foreach (TreeListNode node in this.trMain.Nodes)
                {
                    string caption;
                    if ((caption = node[0].ToString()) != null)
                    {
                        switch (caption)
                        {
                            case "Configuration":
                                node[0] = Properties.Resources.tcMain_node_config;
                                break;
                            case "Connected Users":
                                node[0] = Properties.Resources.tcMain_node_adv;
                                break;
                            case "Public Shares":
                                node[0] = Properties.Resources.tcMain_node_share;
                                break;
                            case "Site Information":
                                node[0] = Properties.Resources.tcMain_node_siteinformation;
                                break;
                            case "About":
                                node[0] = Properties.Resources.tcMain_node_About;
                                break;
                            case "Help":
                                node[0] = Properties.Resources.tcMain_node_Help;
                                break;
                        }
                    }
                }
            }
            catch (Exception exception)
            {
                // An exception stops the loop, so nodes already relabelled keep their new text and
                // the rest keep the English one.
                Program.WriteLog(exception.ToString());
            }
        }

        private void frmWebManager_Load(object sender, EventArgs e)
        {
            try
            {
                Program.LoadApplicationIcon(this);
                Program.Applocation();
                this.FillIcon();
                // Every setting comes from the Web.config under Program.appPath.
                this.txtServerName.Text = Program.getXmlNode("add", "DocsServer", Program.appPath + @"\Web.config");
                this.installedByUs = Program.getXmlNode("add", "InstallbyUs", Program.appPath + @"\Web.config");
                this.strWebsiteName = Program.getXmlNode("add", "SiteName", Program.appPath + @"\Web.config");
                this.strLocation = Program.getXmlNode("add", "AppPath", Program.appPath + @"\Web.config");
                this.lblAppPool.Text = Program.appPoolName;
                this.lblSite.Text = this.strWebsiteName;
                this.lblSiteLocation.Text = this.strLocation;
                // The binding grid is filled from Program.WebSiteName, while the labels above show
                // the SiteName value read from Web.config.
                this.getWebsiteBindingInfo(Program.WebSiteName);
                // SiteName must be an absolute URI; otherwise the constructor throws, the rest of
                // Load is skipped and the error is logged.
                Uri url = new Uri(this.strWebsiteName);
                string UrlRoot = url.GetComponents(UriComponents.Scheme | UriComponents.UserInfo | UriComponents.Host | UriComponents.Path | UriComponents.Query | UriComponents.Fragment, UriFormat.UriEscaped);
                if (UrlRoot.Trim().EndsWith("/"))
                {
                    this.txtSiteURL.Text = UrlRoot.Substring(0, UrlRoot.Length - 1);
                }
                else
                {
                    this.txtSiteURL.Text = UrlRoot;
                }
                this.portNo = url.GetComponents(UriComponents.Port, UriFormat.UriEscaped);
                // Uri omits the port component when it equals the scheme default, which leaves an
                // empty string here; the scheme's default port (80 for http, 443 for https) is then
                // shown.
                if (this.portNo == "")
                {
                    this.txtPort.Text = url.Port.ToString();
                }
                else
                {
                    this.txtPort.Text = this.portNo;
                }
                // The byte count is divided twice by 1024 in float arithmetic to give megabytes:
                // 10485760 gives 10, and 1500000 gives about 1.430511. Text that is not a number
                // throws, which aborts the rest of Load.
                long maxSize = Convert.ToInt64(Program.getXmlNode("add", "MaxSize", Program.appPath + @"\Web.config"));
                this.txtFileSize.Text = Convert.ToString(maxSize / 1024f / 1024f);
                this.spMaxFile.Value = Convert.ToInt32(Program.getXmlNode("add", "MaxFileCount", Program.appPath + @"\Web.config"));
                this.spSession.Value = Convert.ToDecimal(Program.getXmlNode("sessionState", "InProc", Program.appPath + @"\Web.config"));
                this.blnSpinFirstClick = false;
                // The key is spelled "RemeberMe", as it must appear in Web.config; the text must
                // parse as "True" or "False", and false selects option 0, true option 1.
                this.blnRememberMe = Convert.ToBoolean(Program.getXmlNode("add", "RemeberMe", Program.appPath + @"\Web.config"));
                if (!this.blnRememberMe)
                {
                    this.rdLogin.SelectedIndex = 0;
                }
                else
                {
                    this.rdLogin.SelectedIndex = 1;
                }
                // PopulateColumns needs the data source and members set first; only then do the
                // "COUNTRY" and "CODE" columns exist for their captions.
                this.leCulture.Properties.DataSource = this.bindCulture();
                this.leCulture.Properties.ValueMember = "CODE";
                this.leCulture.Properties.DisplayMember = "COUNTRY";
                this.leCulture.Properties.PopulateColumns();
                this.leCulture.Properties.Columns["COUNTRY"].Caption = "Country";
                this.leCulture.Properties.Columns["CODE"].Caption = "Code";
                // Runs last, so the tab tagged SITE opens only after every field above was filled
                // without error.
                this.selectTab("SITE");
            }
            catch (Exception exception)
            {
                Program.WriteLog(exception.ToString());
            }
        }

        /// <summary>
        /// Column settings are looked up by the names IIServiceTable creates. Name and Status are
        /// read-only; the three action columns stay editable, and at width 8 with no caption they
        /// show just their image and tooltip.
        /// </summary>
        public void IISConfiguration()
        {
            try
            {
                this.gcWeb.DataSource = this.IIServiceTable();
                this.gvWeb.Columns["Name"].OptionsColumn.AllowEdit = false;
                this.gvWeb.Columns["Status"].OptionsColumn.AllowEdit = false;
                this.gvWeb.Columns["Start"].OptionsColumn.AllowEdit = true;
                this.gvWeb.Columns["Stopped"].OptionsColumn.AllowEdit = true;
                this.gvWeb.Columns["Restart"].OptionsColumn.AllowEdit = true;
                this.gvWeb.Columns["Name"].Caption = Properties.Resources.frmServer_gvServices_ColName_Cap;
                this.gvWeb.Columns["Status"].Width = 0x4b;
                this.gvWeb.Columns["Status"].Caption = Properties.Resources.Grid_Cap_Status;
                this.gvWeb.Columns["Start"].Width = 8;
                this.gvWeb.Columns["Start"].OptionsColumn.ShowCaption = false;
                this.gvWeb.Columns["Start"].ToolTip = Properties.Resources.Grid_column_tooltip_start;
                this.gvWeb.Columns["Stopped"].Width = 8;
                this.gvWeb.Columns["Stopped"].OptionsColumn.ShowCaption = false;
                this.gvWeb.Columns["Stopped"].ToolTip = Properties.Resources.Grid_column_tooltip_stop;
                this.gvWeb.Columns["Restart"].Width = 8;
                this.gvWeb.Columns["Restart"].OptionsColumn.ShowCaption = false;
                this.gvWeb.Columns["Restart"].ToolTip = Properties.Resources.Grid_column_tooltip_restart;
            }
            catch (Exception exception)
            {
                Program.WriteLog(exception.ToString());
            }
        }

        /// <summary>
        /// Builds one row for the application pool and a second row for the site only when the
        /// InstallbyUs setting is "TRUE" in any case. The Start, Stopped and Restart columns are
        /// typed Object so they can hold images from imgIIService. On any exception null is
        /// returned, and a caller that then reads its columns fails in turn.
        /// </summary>
        public DataTable IIServiceTable()
        {
            try
            {
                string status;
                DataRow row = null;
                DataTable data = new DataTable();
                DataColumn[] columns = new DataColumn[] { new DataColumn("Name", Type.GetType("System.String")), new DataColumn("Status", Type.GetType("System.String")), new DataColumn("Start", Type.GetType("System.Object")), new DataColumn("Stopped", Type.GetType("System.Object")), new DataColumn("Restart", Type.GetType("System.Object")) };
                data.Columns.AddRange(columns);
                status = this.getServiceStatus(Program.appPoolName);
                row = data.NewRow();
                row["Name"] = Program.appPoolName;
                // Only the state text "STARTED" in any case counts as running; any other state, or
                // "" when the pool is not found or the lookup fails, takes the stopped branch with
                // images 6 and 12.
                if (status.ToUpper() == "STARTED")
                {
                    row["Status"] = Properties.Resources.ServiceStatus_Running;
                    row["Start"] = this.imgIIService.Images[10];
                    row["Stopped"] = this.imgIIService.Images[7];
                }
                else
                {
                    row["Status"] = Properties.Resources.ServiceStatus_Stopped;
                    row["Start"] = this.imgIIService.Images[6];
                    row["Stopped"] = this.imgIIService.Images[12];
                }
                // The Restart image (index 8) is the same whatever the state.
                row["Restart"] = this.imgIIService.Images[8];
                data.Rows.Add(row);
                if (this.installedByUs.ToUpper() == "TRUE")
                {
                    status = this.getServiceStatus(Program.WebSiteName);
                    row = data.NewRow();
                    row["Name"] = Program.WebSiteName;
                    if (status.ToUpper() == "STARTED")
                    {
                        row["Status"] = Properties.Resources.ServiceStatus_Running;
                        row["Start"] = this.imgIIService.Images[10];
                        row["Stopped"] = this.imgIIService.Images[7];
                    }
                    else
                    {
                        row["Status"] = Properties.Resources.ServiceStatus_Stopped;
                        row["Start"] = this.imgIIService.Images[6];
                        row["Stopped"] = this.imgIIService.Images[12];
                    }
                    row["Restart"] = this.imgIIService.Images[8];
                    data.Rows.Add(row);
                }
                return data;
            }
            catch (Exception exception)
            {
                Program.WriteLog(exception.ToString());
                return null;
            }
        }

        /// <summary>
        /// Opens a new ServerManager on each call and stores it in mgr. The name is matched
        /// case-insensitively first against Program.WebSiteName and then against
        /// Program.appPoolName, returning the state name, for example "Started" or "Stopped", and
        /// "" for any other name, for no match or on error.
        /// </summary>
        public string getServiceStatus(string ServiceName)
        {
            try
            {
                this.mgr = new ServerManager();
                // If the site and pool share one name, this branch wins and the pool list is never
                // searched, so a missing site gives "".
                if (ServiceName.ToUpper() == Program.WebSiteName.ToUpper())
                {
                    foreach (Site site in this.mgr.Sites)
                    {
                        if (site.Name.ToUpper() == ServiceName.ToUpper())
                        {
                            return site.State.ToString();
                        }
                    }
                    return "";
                }
                if (ServiceName.ToUpper() == Program.appPoolName.ToUpper())
                {
                    foreach (ApplicationPool pool in this.mgr.ApplicationPools)
                    {
                        if (pool.Name.ToUpper() == ServiceName.ToUpper())
                        {
                            return pool.State.ToString();
                        }
                    }
                }
                return "";
            }
            catch (Exception exception)
            {
                Program.WriteLog(exception.ToString());
                return "";
            }
        }

        /// <summary>
        /// Selects the first page whose Tag matches case-insensitively; with no match the selection
        /// is left unchanged. A page with a null Tag throws, which ends the search and is logged.
        /// </summary>
        public void selectTab(string tag)
        {
            try
            {
                foreach (XtraTabPage page in this.tcMain.TabPages)
                {
                    if (page.Tag.ToString().ToUpper() == tag.ToUpper())
                    {
                        this.tcMain.SelectedTabPage = page;
                        break;
                    }
                }
            }
            catch (Exception exception)
            {
                Program.WriteLog(exception.ToString());
            }
        }

        /// <summary>
        /// Each binding of the matching site overwrites the label, so the port of the last binding
        /// is the one shown. Exceptions are dropped without being logged.
        /// </summary>
        public void getWebSitePortno()
        {
            try
            {
                this.mgr = new ServerManager();
                foreach (Site site in this.mgr.Sites)
                {
                    if (site.Name.ToUpper() == Program.WebSiteName.ToUpper())
                    {
                        BindingCollection bindings = site.Bindings;
                        foreach (Microsoft.Web.Administration.Binding binding in bindings)
                        {
                            this.lblPortNo.Text = binding.EndPoint.Port.ToString();
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        public void getWebsiteBindingInfo(string websiteName)
        {
            try
            {
                DataTable data = new DataTable();
                DataRow row = null;
                DataColumn[] columns = new DataColumn[] { new DataColumn("Site Name", Type.GetType("System.String")), new DataColumn("Port", Type.GetType("System.String")) };
                data.Columns.AddRange(columns);
                this.mgr = new ServerManager();
                foreach (Site site in this.mgr.Sites)
                {
                    if (site.Name.ToUpper() == websiteName.ToUpper())
                    {
                        BindingCollection bindings = site.Bindings;
                        foreach (Microsoft.Web.Administration.Binding binding in bindings)
                        {
                            row = data.NewRow();
                            row["Site Name"] = binding.Protocol.ToString() + "://" + binding.Host.ToString();
                            row["Port"] = binding.EndPoint.Port.ToString();
                            data.Rows.Add(row);
                        }
                    }
                }
                this.gcBinding.DataSource = data;
                // Columns are set by index, so the order of the DataColumn array above fixes which
                // width and caption each column gets.
                this.gvBinding.Columns[0].Width = 370;
                this.gvBinding.Columns[1].Width = 50;
                this.gvBinding.Columns[0].Caption = Properties.Resources.frmWebManager_gvBinding_col0_cap;
                this.gvBinding.Columns[1].Caption = Properties.Resources.frmWebManager_gvBinding_col1_cap;
            }
            catch (Exception exception)
            {
                Program.WriteLog(exception.ToString());
            }
        }

        /// <summary>
        /// Binds the first table returned for "WEBCONNECTEDUSERS" and formats its columns by name;
        /// if a named column is absent the lookup throws, the remaining formatting is skipped and
        /// the error is logged.
        /// </summary>
        public void getConnectedUser()
        {
            try
            {
                DataSet ds = Program.objDB.cmdDataset("WEBCONNECTEDUSERS");
                this.gcUser.DataSource = ds.Tables[0];
                this.gvUser.Columns["USERNAME"].Caption = Properties.Resources.frmServer_gvUserList_Col0_Cap;
                this.gvUser.Columns["IPADDRESS"].Caption = Properties.Resources.frmServer_gvUserList_Col2_Cap;
                this.gvUser.Columns["LOGINTIME"].Caption = Properties.Resources.frmServer_gvUserList_Col3_Cap;
                // A VisibleIndex of -1 hides USERID and COMPUTERNAME while they stay in the bound
                // data.
                this.gvUser.Columns["USERID"].VisibleIndex = -1;
                this.gvUser.Columns["COMPUTERNAME"].VisibleIndex = -1;
                this.gvUser.Columns["LOGINFROM"].Caption = Properties.Resources.frmServer_gvUserList_Col4_Cap;
                // Login times are shown as dates using the format string kept in resources.
                this.gvUser.Columns["LOGINTIME"].DisplayFormat.FormatType = FormatType.DateTime;
                this.gvUser.Columns["LOGINTIME"].DisplayFormat.FormatString = Properties.Resources.FullDateFormat;
                this.gvUser.Columns["USERNAME"].Width = 200;
                this.gvUser.Columns["IPADDRESS"].Width = 70;
                this.gvUser.Columns["LOGINTIME"].Width = 70;
                this.gvUser.Columns["LOGINFROM"].Width = 60;
            }
            catch (Exception exception)
            {
                Program.WriteLog(exception.ToString());
            }
        }
    }
}
