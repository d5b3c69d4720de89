/*
 * Handlers behind the web manager form, which start or restart an IIS application pool and web
 * site, switch tabs from a navigation tree, and read and write settings in the site's Web.config
 * through Program.getXmlNode and Program.setXmlNode. The two IIS handlers share the mgr field:
 * each click disposes any earlier ServerManager, creates a new one, acts on the item for the
 * focused gvWeb row, then calls CommitChanges. Loading the CONFIGURATION tab fills the editors
 * from Web.config and clears blnSpinFirstClick, which gates the session spin editor's write-back.
 * Share handlers act on the focused gvShare row and call getShares after a change. Each method
 * catches its exceptions and passes them to Program.WriteLog.
 */
#region

using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DVCommon;
using Microsoft.VisualBasic;
using Microsoft.Web.Administration;
using Microsoft.Win32;
using System.Configuration.Install;
using System.Data.SqlClient;

#endregion


namespace WebManager
{
    public partial class frmWebManager : DevExpress.XtraEditors.XtraForm
    {
        #region Button Events

        /// <summary>
        /// Starts the IIS item shown on the focused gvWeb row: handle 0 is the application pool and
        /// handle 1 is the web site. On success it sets the row's Status text and swaps the images
        /// in its Start and Stopped cells.
        /// </summary>
        private void btnStart_Click(object sender, EventArgs e)
        {
            try
            {
                // The Status cell holds the running resource text once this handler or the restart
                // handler has succeeded, so a second click returns at once. If the cell value is
                // null, ToString throws and the catch logs it.
                if (this.gvWeb.GetFocusedRowCellValue("Status").ToString() == Properties.Resources.ServiceStatus_Running)
                {
                    return;
                }

                // Each click gets a freshly created ServerManager. The instance stays in mgr after
                // the handler returns and is disposed on the next click.
                if (this.mgr != null)
                    this.mgr.Dispose();
                this.mgr = new ServerManager();
                // A focused handle other than 0 or 1 matches no case, so only CommitChanges runs.
                switch (this.gvWeb.FocusedRowHandle)
                {
                    case 0:
                        {
                            foreach (ApplicationPool pool in this.mgr.ApplicationPools)
                            {
                                // Names are compared case-insensitively by upper-casing both
                                // sides.
                                if (pool.Name.ToUpper() == "MelranexAppPool".ToUpper())
                                {
                                    pool.Start();
                                    // If the pool still reports STOPPED right after Start, this
                                    // return leaves the row unchanged and skips CommitChanges.
                                    if (getServiceStatus("MelranexAppPool").ToUpper() == "STOPPED")
                                        return;
                                    this.gvWeb.SetRowCellValue(0, "Status", Properties.Resources.ServiceStatus_Running);
                                    this.gvWeb.SetRowCellValue(0, "Start", this.imgIIService.Images[10]);
                                    this.gvWeb.SetRowCellValue(0, "Stopped", this.imgIIService.Images[7]);


                                }

                            }
                            break;

                        }
                    // Same steps as case 0, but for the site whose name matches
                    // Program.WebSiteName, updating row 1.
                    case 1:
                        {
                            foreach (Site site in this.mgr.Sites)
                            {
                                if (site.Name.ToUpper() == Program.WebSiteName.ToUpper())
                                {
                                    site.Start();
                                    // A site that still reports STOPPED returns here, before the
                                    // grid update and before CommitChanges.
                                    if (getServiceStatus(Program.WebSiteName).ToUpper() == "STOPPED")
                                        return;
                                    this.gvWeb.SetRowCellValue(1, "Status", Properties.Resources.ServiceStatus_Running);
                                    this.gvWeb.SetRowCellValue(1, "Start", this.imgIIService.Images[10]);
                                    this.gvWeb.SetRowCellValue(1, "Stopped", this.imgIIService.Images[7]);


                                }

                            }
                            break;

                        }
                }
                // Reached only when neither case returned early.
                this.mgr.CommitChanges();



            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());


            }
        }

        /// <summary>
        /// Restarts the item on the focused row. It stops the item only if it reports STARTED,
        /// waits while it reports STOPPING, and starts it only if it then reports STOPPED. Each
        /// status check calls getServiceStatus again instead of reusing an earlier reading.
        /// </summary>
        private void bntRestart_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.mgr != null)
                    this.mgr.Dispose();
                this.mgr = new ServerManager();
                switch (this.gvWeb.FocusedRowHandle)
                {
                    case 0:
                        {
                            foreach (ApplicationPool pool in this.mgr.ApplicationPools)
                            {
                                if (pool.Name.ToUpper() == "MelranexAppPool".ToUpper())
                                {
                                    // A pool that is already stopped gets no Stop call. The
                                    // STOPPED check below then starts it, so on a stopped pool a
                                    // restart works as a plain start.
                                    if (getServiceStatus("MelranexAppPool").ToUpper() == "STARTED")
                                        pool.Stop();
                                    // IIS may still be stopping it; wait for that, at most about 10 seconds.
                                    for (int wait = 0; wait < 100 && getServiceStatus("MelranexAppPool").ToUpper() == "STOPPING"; wait++)
                                        System.Threading.Thread.Sleep(100);
                                    // Suppose the pool still reports STOPPING after the 100 waits
                                    // of 100 ms. This test is then false and Start is not called.
                                    if (getServiceStatus("MelranexAppPool").ToUpper() == "STOPPED")
                                        pool.Start();
                                    // These cells are set to running after the checks above,
                                    // whatever status was read.
                                    this.gvWeb.SetRowCellValue(0, "Status", Properties.Resources.ServiceStatus_Running);
                                    this.gvWeb.SetRowCellValue(0, "Start", this.imgIIService.Images[10]);
                                    this.gvWeb.SetRowCellValue(0, "Stopped", this.imgIIService.Images[7]);
                                }

                            }
                            break;

                        }
                    // Same sequence as case 0, applied to the site named by Program.WebSiteName
                    // and to row 1.
                    case 1:
                        {
                            foreach (Site site in this.mgr.Sites)
                            {
                                if (site.Name.ToUpper() == Program.WebSiteName.ToUpper())
                                {
                                    if (getServiceStatus(Program.WebSiteName).ToUpper() == "STARTED")
                                        site.Stop();
                                    // IIS may still be stopping it; wait for that, at most about 10 seconds.
                                    for (int wait = 0; wait < 100 && getServiceStatus(Program.WebSiteName).ToUpper() == "STOPPING"; wait++)
                                        System.Threading.Thread.Sleep(100);
                                    // A site left in STOPPING after the wait is not started here.
                                    if (getServiceStatus(Program.WebSiteName).ToUpper() == "STOPPED")
                                        site.Start();
                                    this.gvWeb.SetRowCellValue(1, "Status", Properties.Resources.ServiceStatus_Running);
                                    this.gvWeb.SetRowCellValue(1, "Start", this.imgIIService.Images[10]);
                                    this.gvWeb.SetRowCellValue(1, "Stopped", this.imgIIService.Images[7]);

                                }

                            }
                            break;

                        }
                }
                this.mgr.CommitChanges();




            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());


            }
        }
        #endregion

        #region Events

        /// <summary>
        /// Maps the text in the first column of the newly focused tree node to a tab tag for
        /// selectTab. Each comparison is against a resource string, so the match follows the
        /// resource text in use. Text that matches none of the six leaves the tab unchanged.
        /// </summary>
        private void trMain_FocusedNodeChanged(object sender, DevExpress.XtraTreeList.FocusedNodeChangedEventArgs e)
        {
            try
            {
                if (e.Node[0].ToString() == Properties.Resources.tcMain_node_config.ToString())
                {
                    // These tags are the same strings tcMain_SelectedPageChanged switches on,
                    // except HELP, which has no case there.
                    selectTab("CONFIGURATION");
                }
                else if (e.Node[0].ToString() == Properties.Resources.tcMain_node_adv.ToString())
                {
                    selectTab("ADVANCE");
                }
                else if (e.Node[0].ToString() == Properties.Resources.tcMain_node_share.ToString())
                {
                    selectTab("SHARE");
                }
                else if  (e.Node[0].ToString() == Properties.Resources.tcMain_node_siteinformation.ToString())
                {
                    selectTab("SITE");
                }
                else if  (e.Node[0].ToString() == Properties.Resources.tcMain_node_About.ToString())
                {
                    selectTab("ABOUT");
                }
                else if (e.Node[0].ToString() == Properties.Resources.tcMain_node_Help.ToString())
                {
                    selectTab("HELP");
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        private void hyperLinkEdit1_OpenLink(object sender, OpenLinkEventArgs e)
        {
            try
            {
                // Launches IIS Manager. If it cannot be started, the exception is only logged.
                Process.Start("inetmgr.exe");
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Points the web site at the server typed in txtServerName. It first checks the connection
        /// mode set by Program.InitilizeConn and then Program.Enterprise_Validate. Only when both
        /// pass and database information is found does it write DocsServer, ConnStr and SiteName
        /// into Web.config.
        /// </summary>
        private void btnSrvChange_Click(object sender, EventArgs e)
        {
            try
            {
                Program.InitilizeConn(txtServerName.Text.Trim());
                // Both the Disconnect mode and the Logoff mode count as a failed connection.
                // Neither one writes anything to Web.config.
                if ((Program.strConnectMode == Program.ConnMode.Disconnect) || (Program.strConnectMode == Program.ConnMode.Logoff))
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show
                       (Program.Message("msg3").ToString(), Properties.Resources.msgHeader,
                        (System.Windows.Forms.MessageBoxButtons)MessageBoxButtons.OK, (System.Windows.Forms.MessageBoxIcon)MessageBoxIcon.Error);
                    txtServerName.Focus();
                    Program.WriteLog("Cannot connect to specified Melranex server");
                    return;

                }
                if (Program.Enterprise_Validate(txtServerName.Text.Trim()) == false)
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(Program.Message("msg6").ToString(), Properties.Resources.msgHeader,
                          (System.Windows.Forms.MessageBoxButtons)MessageBoxButtons.OK, (System.Windows.Forms.MessageBoxIcon)MessageBoxIcon.Error);
                    txtServerName.Focus();
                    Program.WriteLog("Not valid web setup Enterprise validation return false");
                    return;

                }
                // DATABASEINFORMATION fills DBINFO by ref. Indexes 0 to 3 go to dbName,
                // SQLinstaceName, the stored password and Program.AD, so the array must have at
                // least four entries.
                string[] DBINFO = null;
                if (Program.DATABASEINFORMATION(ref DBINFO) == true)
                {
                    Program.dbName = DBINFO[0].ToString();
                    Program.SQLinstaceName = DBINFO[1].ToString();


                    // Only a non-empty stored value is decrypted. When it is empty, Program.DBpwd
                    // keeps whatever it held before, and that value goes into the connection
                    // string below.
                    if (DBINFO[2].ToString() != "")
                    {
                        Program.DBpwd = ComFunctions.Decrypt(DBINFO[2].ToString(), "<passphrase>", "<salt>",
                            "MD5", 9, "<init-vector>", 192);
                    }
                    Program.AD = DBINFO[3].ToString();
                    Program.setXmlNode("add", "DocsServer", txtServerName.Text.Trim(), "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                    // With instance SQL01 and database DOCS, this gives "Data Source=SQL01;Initial
                    // Catalog=DOCS;connect timeout=0;..." with the fixed user and the decrypted
                    // password. In SqlClient, a connect timeout of 0 means no time limit.
                    Program.setXmlNode("add", "ConnStr", "Data Source=" + Program.SQLinstaceName + ";Initial Catalog=" + Program.dbName + ";connect timeout=0;MultipleActiveResultSets=True;User ID=DVSBSA;Password=" + Program.DBpwd, "configuration/connectionStrings", "name", "connectionString", Program.appPath + "\\Web.config");
                    // Runs before the SiteName write, which takes strWebsiteName as it stands
                    // after this call.
                    getWebsiteBindingInfo(Program.WebSiteName);
                    Program.setXmlNode("add", "SiteName", strWebsiteName, "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                    DevExpress.XtraEditors.XtraMessageBox.Show(Program.Message("msg7").ToString(), Properties.Resources.msgHeader,
                           (System.Windows.Forms.MessageBoxButtons)MessageBoxButtons.OK, (System.Windows.Forms.MessageBoxIcon)MessageBoxIcon.Asterisk);

                }
                else
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(Program.Message("msg3").ToString(), Properties.Resources.msgHeader,
                        (System.Windows.Forms.MessageBoxButtons)MessageBoxButtons.OK, (System.Windows.Forms.MessageBoxIcon)MessageBoxIcon.Error);
                    txtServerName.Focus();
                    Program.WriteLog("Cannot connect to specified Melranex server because Melranex can't find database information");
                    return;

                }



            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }
        #endregion



        /// <summary>
        /// Writes the spin value as the session timeout into the sessionState node under
        /// configuration/system.web, but only while blnSpinFirstClick is false. The CONFIGURATION
        /// tab load sets spSession.Value before it clears the flag. So while the flag is still
        /// true, that load does not write the value back.
        /// </summary>
        private void spSession_EditValueChanged(object sender, EventArgs e)
        {
            try
            {
                if (blnSpinFirstClick == false)
                {
                    Program.setXmlNode("sessionState", "InProc", spSession.Value.ToString(), "configuration/system.web", "mode", "timeout", Program.appPath + "\\Web.config");
                   
                }


            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Saves the selected culture as LNCulture. A null EditValue throws and is logged, and
        /// nothing is written.
        /// </summary>
        private void btnCulture_Click(object sender, EventArgs e)
        {
            try
            {
                Program.setXmlNode("add", "LNCulture", leCulture.EditValue.ToString(), "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Converts the megabytes typed by the user to bytes: 2.5 becomes 2.5 * 1048576 = 2621440.
        /// The cast to long drops any fraction of a byte. Text that is not a number throws before
        /// anything is written.
        /// </summary>
        private void btnFileSize_Click(object sender, EventArgs e)
        {
            try
            {
                Program.setXmlNode("add", "MaxSize", ((long)(Convert.ToDecimal(txtFileSize.Text.Trim()) * (1024 * 1024))).ToString(), "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }

        /// <summary>
        /// Rebuilds cmbIcon with one item for each image in imgIIService. Each item has an empty
        /// caption, and both its value and its image index equal its position: image 3 gives value
        /// 3 and image index 3. The new repository item replaces whatever cmbIcon held before.
        /// </summary>
        private void FillIcon()
        {
            try
            {
                cmbIcon = new DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox();
                for (int i = 0; i < imgIIService.Images.Count; i++)
                {
                    cmbIcon.Items.AddRange(new DevExpress.XtraEditors.Controls.ImageComboBoxItem[] {
            new DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i, i)});
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());


            }
        }

        /// <summary>
        /// Loads a tab's contents each time it is selected, switching on the page's Tag string. A
        /// null Tag throws and is logged. A tag with no case, such as HELP, loads nothing.
        /// </summary>
        private void tcMain_SelectedPageChanged(object sender, DevExpress.XtraTab.TabPageChangedEventArgs e)
        {
            try
            {
                switch (e.Page.Tag.ToString())
                {
                    case "CONFIGURATION":
                        // Setting the value raises spSession_EditValueChanged before the next line
                        // clears blnSpinFirstClick. So the flag's state at this moment decides
                        // whether the loaded value is written straight back.
                        spSession.Value = Convert.ToDecimal(Program.getXmlNode("sessionState", "InProc", Program.appPath + "\\Web.config"));
                        blnSpinFirstClick = false;
                        // The key is spelled RemeberMe, as simpleButton1_Click writes it. Stored
                        // text other than True or False makes Convert.ToBoolean throw, and the
                        // remaining fields of this tab are then left unloaded.
                        blnRememberMe = Convert.ToBoolean(Program.getXmlNode("add", "RemeberMe", Program.appPath + "\\Web.config"));
                        // False selects radio index 0 and true selects index 1.
                        // simpleButton1_Click maps these back the same way when saving.
                        if (blnRememberMe == false)
                        {
                            rdLogin.SelectedIndex = 0;
                        }
                        else
                        {
                            rdLogin.SelectedIndex = 1;

                        }
                        leCulture.EditValue = Program.getXmlNode("add", "LNCulture", Program.appPath + "\\Web.config");
                        long MaxSize = Convert.ToInt64(Program.getXmlNode("add", "MaxSize", Program.appPath + "\\Web.config"));
                        // Bytes are turned back into megabytes with float division: 5242880 shows
                        // as 5, and 1572864 shows as 1.5, using the current culture's decimal
                        // separator.
                        txtFileSize.Text = Convert.ToString(MaxSize / (1024f * 1024f));
                        txtServerName.Text = Program.getXmlNode("add", "DocsServer", Program.appPath + "\\Web.config");
                        spMaxFile.Value = Convert.ToInt32(Program.getXmlNode("add", "MaxFileCount", Program.appPath + "\\Web.config"));
                       loadLogoImage();



                        break;
                    case "ADVANCE":
                        getConnectedUser();
                        break;
                    case "SHARE":

                        getShares();
                        break;
                    case "SITE":
                        // The labels take strWebsiteName and strLocation as they stand before
                        // getWebsiteBindingInfo and IISConfiguration run on this visit.
                        lblAppPool.Text = "MelranexAppPool";
                        lblSite.Text = strWebsiteName;
                        lblSiteLocation.Text = strLocation;
                        getWebsiteBindingInfo(Program.WebSiteName);
                        IISConfiguration();
                        break;
                    case "ABOUT":
                        // Joins the about resource strings with newlines, leaving blank lines
                        // after the title and before the fifth part.
                        lblAbout.Text = Properties.Resources.DVAbt_title + Environment.NewLine + Environment.NewLine + Environment.NewLine + Properties.Resources.DVAbt_1 + Environment.NewLine + Properties.Resources.DVAbt_2 + Environment.NewLine + Properties.Resources.DVAbt_3 + Environment.NewLine + Properties.Resources.DVAbt_4 + Environment.NewLine + Environment.NewLine + Properties.Resources.DVAbt_5 + Environment.NewLine + Properties.Resources.DVAbt_6 + Environment.NewLine + Properties.Resources.DVAbt_7;
                        string Lcul = Program.getXmlNode("add", "LNCulture", Program.appPath + "\\Web.config");
                        // Only the tr-TR culture shows pnlDistributor. Any other value, including
                        // null, takes the default case and hides it.
                        switch (Lcul)
                        {
                            case "tr-TR":
                                pnlDistributor.Visible = true;
                                break;
                            default: pnlDistributor.Visible = false; break;
                        }
                        break;

                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Opens frmShareConfig for the focused share row, passing its TOKENID and TOOLTIP values.
        /// The grid is reloaded only when that dialog returns OK.
        /// </summary>
        private void btnEdit_Click(object sender, EventArgs e)
        {
            try
            {
                // Nothing happens when FocusedRowHandle is -1.
                if (gvShare.FocusedRowHandle != -1)
                {
                    string ToKenId = gvShare.GetFocusedRowCellValue(gvShare.Columns["TOKENID"]).ToString();
                    frmShareConfig objConfig = new frmShareConfig(ToKenId, gvShare.GetFocusedRowCellValue(gvShare.Columns["TOOLTIP"]).ToString());
                    if (objConfig.ShowDialog() == DialogResult.OK)
                    {
                        getShares();
                        
                    }
                }

            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());


            }
        }

        /// <summary>
        /// Deletes the focused share after a Yes answer, then reloads the grid.
        /// </summary>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            try
            {
                if (gvShare.FocusedRowHandle != -1)
                {
                    DialogResult dr = XtraMessageBox.Show(Program.Message("A386").ToString(), ModMain.strDVTitleWeb, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    if (dr == DialogResult.No)
                        return;
                    // Single quotes in the token are doubled before it is placed in the SQL
                    // literal, so a token O'X is sent as 'O''X'.
                    Program.objDB.cmdExecuteNonQuery("DELETE FROM SHARELINK WHERE TOKENID='" + gvShare.GetFocusedRowCellValue(gvShare.Columns["TOKENID"]).ToString().Replace("'", "''") + "'", null, null, null, null);
                    getShares();

                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

          
            }
        }

        /// <summary>
        /// Copies a shared-link address for the focused row to the clipboard. It uses the SiteName
        /// setting from Web.config and adds a slash when the setting lacks one. For example,
        /// host/docs and token abc give host/docs/SharedLink.aspx?TokenID=abc.
        /// </summary>
        private void btnCopy_Click(object sender, EventArgs e)
        {
            try
            {
                if (gvShare.FocusedRowHandle != -1)
                {
                    string WebName = Program.getXmlNode("add", "SiteName", Program.appPath + "\\Web.config");
                    if (!WebName.EndsWith("/"))
                        WebName = WebName + "/";
                    Clipboard.SetText(WebName + "SharedLink.aspx" + "?TokenID=" + gvShare.GetFocusedRowCellValue(gvShare.Columns["TOKENID"]).ToString());
                    DevExpress.XtraEditors.XtraMessageBox.Show(Program.Message("A362").ToString(), ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }

            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());


            }
        }

        /// <summary>
        /// Supplies grid tooltips: when the mouse is over a data cell, the tooltip text is that
        /// row's TOOLTIP value. Convert.ToString turns a null value into an empty string. Outside a
        /// cell, e.Info is left unset.
        /// </summary>
        private void ttcShare_GetActiveObjectInfo(object sender, ToolTipControllerGetActiveObjectInfoEventArgs e)
        {
            try
            {
                if (e.SelectedControl is DevExpress.XtraGrid.GridControl)
                {
                    DevExpress.XtraGrid.Views.Grid.GridView view = (e.SelectedControl as DevExpress.XtraGrid.GridControl).GetViewAt(e.ControlMousePosition) as DevExpress.XtraGrid.Views.Grid.GridView;
                    if (view != null)
                    {
                        DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo info = view.CalcHitInfo(e.ControlMousePosition);
                        if (info.InRowCell)
                        {
                            e.Info = new ToolTipControlInfo(info.HitTest, Convert.ToString(view.GetRowCellValue(info.RowHandle, "TOOLTIP")));
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Clears the saved password flag and user ID under the local-machine key, then hides the
        /// form while Program.login runs and shows the form again once that returns.
        /// </summary>
        private void btnLogout_Click(object sender, EventArgs e)
        {
            try
            {
                // OpenSubKey returns null when the key is missing. The SetValue call then throws
                // and is logged, the form stays visible, and login is not called.
                using (RegistryKey key = Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVWeb", true))
                {
                    key.SetValue("RemPass", "False");
                    key.SetValue("UserID", "");
                }
                this.Visible = false;
                Program.login();
                this.Visible = true;

            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Saves the login, culture, file size and file count settings together after a Yes answer.
        /// </summary>
        private void simpleButton1_Click(object sender, EventArgs e)
        {
            try
            {
                DialogResult dr = XtraMessageBox.Show(Program.Message("A1").ToString(), Properties.Resources.msgHeader, MessageBoxButtons.YesNo);
                if (dr == DialogResult.No)
                    return;

                // Radio index 0 is stored as False and any other index as True, which is the
                // reverse of the mapping applied when the CONFIGURATION tab loads.
                Program.setXmlNode("add", "RemeberMe", ((rdLogin.SelectedIndex == 0) ? "False" : "True"), "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                Program.setXmlNode("add", "LNCulture", leCulture.EditValue.ToString(), "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                // The textbox holds megabytes and the file stores bytes, so 5 becomes 5 * 1048576
                // = 5242880. Text that is not a number throws here. The two
                // settings above are already saved by then, but MaxSize and MaxFileCount are not.
                long MaxSize = (long)(Convert.ToDecimal(txtFileSize.Text.Trim()) * (1024 * 1024));
                Program.setXmlNode("add", "MaxSize", MaxSize.ToString(), "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                Program.setXmlNode("add", "MaxFileCount", spMaxFile.Value.ToString(), "configuration/appSettings", "key", "value", Program.appPath + "\\Web.config");
                // Shown only when every write above finished without throwing.
                XtraMessageBox.Show(Program.Message("msg8").ToString(), ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Opens one help address for the tr-TR culture and another for any other value.
        /// Process.Start hands the address to the shell, which opens the default browser.
        /// </summary>
        private void lnkOnlineHelp_OpenLink(object sender, OpenLinkEventArgs e)
        {
            try
            {
                string Lcul = Program.getXmlNode("add", "LNCulture", Program.appPath + "\\Web.config");
                switch (Lcul)
                {
                    case "tr-TR":
                        Process.Start("http://support.distributor.example/");
                        break;
                    default:
                        Process.Start("http://www.vendor.example/redir/sb/OnlineHelp-SB.html"); break;
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Chooses between two client connection articles by the LNCulture setting, in the same way
        /// as the online help link.
        /// </summary>
        private void lnkClientConn_OpenLink(object sender, OpenLinkEventArgs e)
        {
            try
            {
                string Lcul = Program.getXmlNode("add", "LNCulture", Program.appPath + "\\Web.config");
                switch (Lcul)
                {
                    case "tr-TR":
                        Process.Start("http://support.distributor.example/index.php?_m=knowledgebase&_a=viewarticle&kbarticleid=51&nav=0,9");
                        break;
                    default:
                        Process.Start("http://www.vendor.example/redir/sb/connection.TS.redir.htm"); break;
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }
        
        /// <summary>
        /// Chooses the full-text indexing article by LNCulture: tr-TR gets one address and every
        /// other culture gets the default.
        /// </summary>
        private void lnkFullText_OpenLink(object sender, OpenLinkEventArgs e)
        {
            try
            {
                string Lcul = Program.getXmlNode("add", "LNCulture", Program.appPath + "\\Web.config");
                switch (Lcul)
                {
                    case "tr-TR":
                        Process.Start("http://support.distributor.example/index.php?_m=knowledgebase&_a=viewarticle&kbarticleid=52&nav=0,9");
                        break;
                    default:
                        Process.Start("http://www.vendor.example/redir/sb/fulltextindexing.TS.redir.htm"); break;

                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Opens the support page for the culture read from Web.config, falling back to the default
        /// address for any culture other than tr-TR.
        /// </summary>
        private void lnkOpenSupportticket_OpenLink(object sender, OpenLinkEventArgs e)
        {
            try
            {
                string Lcul = Program.getXmlNode("add", "LNCulture", Program.appPath + "\\Web.config");
                switch (Lcul)
                {
                    case "tr-TR":
                        Process.Start("http://support.distributor.example");
                        break;
                    default:
                        Process.Start("http://www.vendor.example/redir/shared/Support.redir.html"); break;
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Opens the other-resources page for tr-TR or for the default culture, using the same
        /// LNCulture lookup.
        /// </summary>
        private void lnkOthersRes_OpenLink(object sender, OpenLinkEventArgs e)
        {
            try
            {

                string Lcul = Program.getXmlNode("add", "LNCulture", Program.appPath + "\\Web.config");
                switch (Lcul)
                {
                    case "tr-TR":
                        Process.Start("http://www.distributor.example/product.asp?menu=1");
                        break;
                    default:
                        Process.Start("http://www.vendor.example/redir/shared/Resources.redir.html"); break;
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Opens the what's-new page chosen by LNCulture. A failure to start the browser is only
        /// logged.
        /// </summary>
        private void lnkWhatsnew_OpenLink(object sender, OpenLinkEventArgs e)
        {
            try
            {
                string Lcul = Program.getXmlNode("add", "LNCulture", Program.appPath + "\\Web.config");
                switch (Lcul)
                {
                    case "tr-TR":
                        Process.Start("http://www.distributor.example/Yenilikler.asp");
                        break;
                    default:
                        Process.Start("http://www.vendor.example/redir/sb/What'sNew.redir.html"); break;
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Lets the user pick an image file, stretches it to 130 by 40, shows it in peLogo and
        /// saves it through setImage.
        /// </summary>
        private void btnImgBrowse_Click(object sender, EventArgs e)
        {
            try
            {
                OpenFileDialog ofd = new OpenFileDialog();
                ofd.InitialDirectory = "c:\\";
                ofd.Filter = "Image Files(*.jpg; *.jpeg; *.gif; *.bmp; *.png)|*.jpg; *.jpeg; *.gif; *.bmp; *.png";
                if (ofd.ShowDialog() == DialogResult.OK)
                {
                    // The loaded file is disposed once ResizeImage has drawn it into a new bitmap,
                    // so peLogo holds only the copy. If ResizeImage returns null, setImage throws
                    // on Save and logs the error.
                    using (Image img = Image.FromFile(ofd.FileName))
                    {
                        peLogo.Image = (Image)ResizeImage(img, new Size(130, 40));
                    }
                    setImage();
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Encodes the picture in peLogo as PNG in memory, deletes both logo files, writes the same
        /// PNG bytes to both paths and reloads the logo with loadLogoImage. Each delete and each
        /// write has its own try, so one failure is logged without stopping the others.
        /// </summary>
        public void setImage()
        {
            try
            {
                System.IO.MemoryStream ms = new System.IO.MemoryStream();
                // If peLogo holds no image, Save throws here. The outer catch then logs it and no
                // file is touched.
                Image img = peLogo.Image;
                img.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                peLogo.Image = null;
                if(System.IO.File.Exists(Program.appPath+@"\images\logo.png"))
                {
                    try
                    {
                        System.IO.File.Delete(Program.appPath+@"\images\logo.png");
                    }
                    catch (Exception ex)
                    {
                        Program.WriteLog(ex.ToString());
                    }
                }
                if(System.IO.File.Exists(Program.appPath+@"\images\task\tm_logo.png"))
                {
                   try
                    {
                        System.IO.File.Delete(Program.appPath+@"\images\task\tm_logo.png");
                    }
                    catch (Exception ex)
                    {
                        Program.WriteLog(ex.ToString());
                    }
                }
               try
                {
                    // OpenOrCreate writes from the start of the file. It relies on the delete
                    // above having removed any earlier logo.
                    System.IO.FileStream fs = new System.IO.FileStream(Program.appPath + @"\images\logo.png", System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite);
                    byte[] bytes = ms.ToArray();
                    fs.Write(bytes, 0, bytes.Length);
                    fs.Close();
                }
                catch (Exception ex)
                {
                    Program.WriteLog(ex.ToString());
                }
                try
                {
                    // Writes the same bytes as the first copy, because ms.ToArray reads the whole
                    // stream again.
                    System.IO.FileStream fs = new System.IO.FileStream(Program.appPath + @"\images\task\tm_logo.png", System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite);
                    byte[] bytes = ms.ToArray();
                    fs.Write(bytes, 0, bytes.Length);
                    fs.Close();
                }
                catch (Exception ex)
                {
                    Program.WriteLog(ex.ToString());
                }
                loadLogoImage();
               
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());

            }
        }

        /// <summary>
        /// Stretches the image to exactly the given size without keeping its aspect ratio: a 400 by
        /// 100 image drawn into 130 by 40 fills the whole bitmap. The sourceWidth and sourceHeight
        /// variables hold the target size. The caller receives a new Bitmap, or null after a logged
        /// failure.
        /// </summary>
        public static Image ResizeImage(Image image, Size size)
        {
            try
            {
                int sourceWidth = size.Width;
                int sourceHeight = size.Height;
                Image destImage = new Bitmap(sourceWidth, sourceHeight);
                using (Graphics grPhoto = Graphics.FromImage(destImage))
                {
                    grPhoto.DrawImage(image, 0, 0, sourceWidth, sourceHeight);
                }
                return destImage;
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
                return null;
            }
        }
    }
}
