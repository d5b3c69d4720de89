/*
 * Edits an existing public share link in a modal dialog. The dialog loads the SHARELINK row for
 * the token given to the constructor, shows the link built from the site name in Web.config, and
 * lets the user switch a password and an expiry date on or off. The Load handler fills the
 * controls and keeps the row in dtLink, which the Save handler later reads for TOKENID and FFID,
 * so Save only works after Load has found a row. Saving checks the inputs, updates the row with
 * parameterized SQL, writes an audit event and sets DialogResult.OK; every handler logs exceptions
 * instead of showing them.
 */
using System;
using System.Collections;
using System.Data;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DVCommon;

namespace WebManager
{
    /// <summary>
    /// Edits a public share link (the share grid's Edit): whether it asks for a password and
    /// until when it can be used. Saving updates the SHARELINK row of the token, records the
    /// change in the audit trail and closes with DialogResult.OK.
    /// </summary>
    public class frmShareConfig : DevExpress.XtraEditors.XtraForm
    {
        private System.ComponentModel.IContainer components = null;
        internal DevExpress.XtraEditors.GroupControl GroupControl1;
        internal DevExpress.XtraEditors.LabelControl lblFileFolder;
        internal DevExpress.XtraEditors.TextEdit lblLoc;
        internal DevExpress.XtraEditors.LabelControl LabelControl1;
        internal DevExpress.XtraEditors.TextEdit txtLink;
        internal DevExpress.XtraEditors.HyperLinkEdit lnkSharedCopy;
        internal DevExpress.XtraEditors.GroupControl GroupControl2;
        internal DevExpress.XtraEditors.CheckEdit chkPwd;
        internal DevExpress.XtraEditors.PanelControl pnlPwd;
        internal DevExpress.XtraEditors.LabelControl LabelControl2;
        internal DevExpress.XtraEditors.TextEdit txtPwd;
        internal DevExpress.XtraEditors.LabelControl LabelControl3;
        internal DevExpress.XtraEditors.TextEdit txtConfPwd;
        internal DevExpress.XtraEditors.HyperLinkEdit lnkRest;
        internal DevExpress.XtraEditors.CheckEdit chkExpiry;
        internal DevExpress.XtraEditors.PanelControl pnlDate;
        internal DevExpress.XtraEditors.LabelControl LabelControl4;
        internal DevExpress.XtraEditors.DateEdit dtExpire;
        internal DevExpress.XtraEditors.SimpleButton btnShare;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;

        /// <summary>
        /// Key of the SHARELINK row being edited; only the Load query uses it, because Save takes
        /// the token from the loaded row.
        /// </summary>
        string tokenId;
        /// <summary>
        /// Location text shown read-only in lblLoc; it is never written back.
        /// </summary>
        string strNamePath;
        /// <summary>
        /// Result of the Load query: null until Load runs, and empty if the share is gone. Save
        /// reads Rows[0], which is why Save is disabled when no row was found.
        /// </summary>
        DataTable dtLink;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout. pnlPwd holds the password and confirm boxes plus Reset, and pnlDate
        /// holds the expiry picker; the two checkboxes above them enable these panels through the
        /// CheckedChanged handlers wired here. Save is the AcceptButton and Cancel is the
        /// CancelButton, so Enter and Escape reach the same handlers.
        /// </summary>
        private void InitializeComponent()
        {
            this.GroupControl1 = new DevExpress.XtraEditors.GroupControl();
            this.lblFileFolder = new DevExpress.XtraEditors.LabelControl();
            this.lblLoc = new DevExpress.XtraEditors.TextEdit();
            this.LabelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.txtLink = new DevExpress.XtraEditors.TextEdit();
            this.lnkSharedCopy = new DevExpress.XtraEditors.HyperLinkEdit();
            this.GroupControl2 = new DevExpress.XtraEditors.GroupControl();
            this.chkPwd = new DevExpress.XtraEditors.CheckEdit();
            this.pnlPwd = new DevExpress.XtraEditors.PanelControl();
            this.LabelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.txtPwd = new DevExpress.XtraEditors.TextEdit();
            this.LabelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.txtConfPwd = new DevExpress.XtraEditors.TextEdit();
            this.lnkRest = new DevExpress.XtraEditors.HyperLinkEdit();
            this.chkExpiry = new DevExpress.XtraEditors.CheckEdit();
            this.pnlDate = new DevExpress.XtraEditors.PanelControl();
            this.LabelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.dtExpire = new DevExpress.XtraEditors.DateEdit();
            this.btnShare = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.SuspendLayout();
            // 
            // GroupControl1
            // 
            this.GroupControl1.Controls.Add(this.lblFileFolder);
            this.GroupControl1.Controls.Add(this.lblLoc);
            this.GroupControl1.Controls.Add(this.LabelControl1);
            this.GroupControl1.Controls.Add(this.txtLink);
            this.GroupControl1.Controls.Add(this.lnkSharedCopy);
            this.GroupControl1.Location = new System.Drawing.Point(8, 8);
            this.GroupControl1.Name = "GroupControl1";
            this.GroupControl1.Size = new System.Drawing.Size(424, 84);
            this.GroupControl1.TabIndex = 0;
            this.GroupControl1.Text = "Share";
            // 
            // lblFileFolder
            // 
            this.lblFileFolder.Location = new System.Drawing.Point(10, 30);
            this.lblFileFolder.Name = "lblFileFolder";
            this.lblFileFolder.Text = "Location:";
            // 
            // lblLoc
            // 
            this.lblLoc.Location = new System.Drawing.Point(80, 27);
            this.lblLoc.Name = "lblLoc";
            this.lblLoc.Properties.ReadOnly = true;
            this.lblLoc.Size = new System.Drawing.Size(334, 20);
            this.lblLoc.TabIndex = 0;
            // 
            // LabelControl1
            // 
            this.LabelControl1.Location = new System.Drawing.Point(10, 56);
            this.LabelControl1.Name = "LabelControl1";
            this.LabelControl1.Text = "Link:";
            // 
            // txtLink
            // 
            this.txtLink.Location = new System.Drawing.Point(80, 53);
            this.txtLink.Name = "txtLink";
            this.txtLink.Properties.ReadOnly = true;
            this.txtLink.Size = new System.Drawing.Size(280, 20);
            this.txtLink.TabIndex = 1;
            // 
            // lnkSharedCopy
            // 
            this.lnkSharedCopy.EditValue = "Copy";
            this.lnkSharedCopy.Location = new System.Drawing.Point(368, 54);
            this.lnkSharedCopy.Name = "lnkSharedCopy";
            this.lnkSharedCopy.Size = new System.Drawing.Size(46, 18);
            this.lnkSharedCopy.TabIndex = 2;
            this.lnkSharedCopy.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkSharedCopy_OpenLink);
            // 
            // GroupControl2
            // 
            this.GroupControl2.Controls.Add(this.chkPwd);
            this.GroupControl2.Controls.Add(this.pnlPwd);
            this.GroupControl2.Controls.Add(this.chkExpiry);
            this.GroupControl2.Controls.Add(this.pnlDate);
            this.GroupControl2.Location = new System.Drawing.Point(8, 98);
            this.GroupControl2.Name = "GroupControl2";
            this.GroupControl2.Size = new System.Drawing.Size(424, 150);
            this.GroupControl2.TabIndex = 1;
            this.GroupControl2.Text = "Options";
            // 
            // chkPwd
            // 
            this.chkPwd.Location = new System.Drawing.Point(8, 26);
            this.chkPwd.Name = "chkPwd";
            this.chkPwd.Properties.Caption = "Ask for a password";
            this.chkPwd.Size = new System.Drawing.Size(200, 19);
            this.chkPwd.TabIndex = 0;
            this.chkPwd.CheckedChanged += new System.EventHandler(this.chkPwd_CheckedChanged);
            // 
            // pnlPwd
            // 
            this.pnlPwd.Controls.Add(this.LabelControl2);
            this.pnlPwd.Controls.Add(this.txtPwd);
            this.pnlPwd.Controls.Add(this.LabelControl3);
            this.pnlPwd.Controls.Add(this.txtConfPwd);
            this.pnlPwd.Controls.Add(this.lnkRest);
            this.pnlPwd.Location = new System.Drawing.Point(26, 48);
            this.pnlPwd.Name = "pnlPwd";
            this.pnlPwd.Size = new System.Drawing.Size(388, 30);
            this.pnlPwd.TabIndex = 1;
            // 
            // LabelControl2
            // 
            this.LabelControl2.Location = new System.Drawing.Point(4, 8);
            this.LabelControl2.Name = "LabelControl2";
            this.LabelControl2.Text = "Password:";
            // 
            // txtPwd
            // 
            this.txtPwd.Location = new System.Drawing.Point(64, 5);
            this.txtPwd.Name = "txtPwd";
            this.txtPwd.Properties.MaxLength = 150;
            this.txtPwd.Properties.PasswordChar = '*';
            this.txtPwd.Size = new System.Drawing.Size(100, 20);
            this.txtPwd.TabIndex = 0;
            // 
            // LabelControl3
            // 
            this.LabelControl3.Location = new System.Drawing.Point(172, 8);
            this.LabelControl3.Name = "LabelControl3";
            this.LabelControl3.Text = "Confirm:";
            // 
            // txtConfPwd
            // 
            this.txtConfPwd.Location = new System.Drawing.Point(226, 5);
            this.txtConfPwd.Name = "txtConfPwd";
            this.txtConfPwd.Properties.MaxLength = 150;
            this.txtConfPwd.Properties.PasswordChar = '*';
            this.txtConfPwd.Size = new System.Drawing.Size(100, 20);
            this.txtConfPwd.TabIndex = 1;
            // 
            // lnkRest
            // 
            this.lnkRest.EditValue = "Reset";
            this.lnkRest.Location = new System.Drawing.Point(334, 6);
            this.lnkRest.Name = "lnkRest";
            this.lnkRest.Size = new System.Drawing.Size(50, 18);
            this.lnkRest.TabIndex = 2;
            this.lnkRest.OpenLink += new DevExpress.XtraEditors.Controls.OpenLinkEventHandler(this.lnkRest_OpenLink);
            // 
            // chkExpiry
            // 
            this.chkExpiry.Location = new System.Drawing.Point(8, 86);
            this.chkExpiry.Name = "chkExpiry";
            this.chkExpiry.Properties.Caption = "Expires";
            this.chkExpiry.Size = new System.Drawing.Size(200, 19);
            this.chkExpiry.TabIndex = 2;
            this.chkExpiry.CheckedChanged += new System.EventHandler(this.chkExpiry_CheckedChanged);
            // 
            // pnlDate
            // 
            this.pnlDate.Controls.Add(this.LabelControl4);
            this.pnlDate.Controls.Add(this.dtExpire);
            this.pnlDate.Location = new System.Drawing.Point(26, 108);
            this.pnlDate.Name = "pnlDate";
            this.pnlDate.Size = new System.Drawing.Size(388, 30);
            this.pnlDate.TabIndex = 3;
            // 
            // LabelControl4
            // 
            this.LabelControl4.Location = new System.Drawing.Point(4, 8);
            this.LabelControl4.Name = "LabelControl4";
            this.LabelControl4.Text = "On:";
            // 
            // dtExpire
            // 
            this.dtExpire.Location = new System.Drawing.Point(64, 5);
            this.dtExpire.Name = "dtExpire";
            this.dtExpire.Size = new System.Drawing.Size(120, 20);
            this.dtExpire.TabIndex = 0;
            // 
            // btnShare
            // 
            this.btnShare.Location = new System.Drawing.Point(256, 256);
            this.btnShare.Name = "btnShare";
            this.btnShare.Size = new System.Drawing.Size(85, 25);
            this.btnShare.TabIndex = 2;
            this.btnShare.Text = "Save";
            this.btnShare.Click += new System.EventHandler(this.btnShare_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(347, 256);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(85, 25);
            this.btnCancel.TabIndex = 3;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // frmShareConfig
            // 
            this.AcceptButton = this.btnShare;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(440, 290);
            this.Controls.Add(this.GroupControl1);
            this.Controls.Add(this.GroupControl2);
            this.Controls.Add(this.btnShare);
            this.Controls.Add(this.btnCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmShareConfig";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Share settings";
            this.Load += new System.EventHandler(this.frmShareConfig_Load);
            this.ResumeLayout(false);
        }

        /// <summary>
        /// The share of tokenId; tooltip is where its file or folder is, as the share grid shows it.
        /// </summary>
        public frmShareConfig(string tokenId, string tooltip)
        {
            // The controls must exist before Load runs; the two arguments are only stored here and
            // used when the form loads.
            InitializeComponent();
            this.tokenId = tokenId;
            this.strNamePath = tooltip;
        }

        private void frmShareConfig_Load(object sender, EventArgs e)
        {
            try
            {
                Program.LoadApplicationIcon(this);
                this.Text = ModMain.strDVTitleWeb + " - " + this.Text;
                lblLoc.Text = strNamePath;
                // Parameterized lookup by token; if no row comes back, the else branch below
                // disables Save.
                dtLink = Program.objDB.cmdDataTable("SELECT * FROM SHARELINK WHERE TOKENID=@TOKENID", new ArrayList { "TOKENID" }, new ArrayList { tokenId });
                if (dtLink.Rows.Count > 0)
                {
                    // The site name comes from the SiteName entry of Web.config in the application
                    // folder. A slash is added when missing so the page name is appended as its
                    // own path segment; a value that already ends in a slash is left as it is.
                    string WebName = Program.getXmlNode("add", "SiteName", Program.appPath + "\\Web.config");
                    if (!WebName.EndsWith("/"))
                        WebName = WebName + "/";
                    txtLink.Text = WebName + "SharedLink.aspx?TokenID=" + dtLink.Rows[0]["TOKENID"].ToString().Trim();

                    if ((bool)dtLink.Rows[0]["SETPWD"])
                    {
                        // The stored password shows masked; Reset lets it be typed anew.
                        pnlPwd.Enabled = true;
                        // The panel is enabled but both boxes are disabled, so the stored password
                        // can only be edited after clicking Reset.
                        txtConfPwd.Enabled = false;
                        txtPwd.Enabled = false;
                        lnkRest.Visible = true;
                        // Checking the box raises chkPwd_CheckedChanged, which enables pnlPwd and
                        // clears both boxes. The stored password must therefore be assigned after
                        // this line, or it would be wiped.
                        chkPwd.Checked = true;
                        txtPwd.Text = dtLink.Rows[0]["PWD"].ToString();
                        txtConfPwd.Text = dtLink.Rows[0]["PWD"].ToString();
                    }
                    else
                    {
                        pnlPwd.Enabled = false;
                        lnkRest.Visible = false;
                    }
                    // A null EXPIREDT means the link has no expiry; a stored value turns the
                    // option on and shows that date.
                    if (!Convert.IsDBNull(dtLink.Rows[0]["EXPIREDT"]))
                    {
                        // Raises chkExpiry_CheckedChanged, which enables pnlDate.
                        chkExpiry.Checked = true;
                        dtExpire.DateTime = (DateTime)dtLink.Rows[0]["EXPIREDT"];
                    }
                    else
                    {
                        pnlDate.Enabled = false;
                        // Sets the picker to today, so switching expiry on later starts from a
                        // date that passes the not-in-the-past check in Save.
                        dtExpire.DateTime = DateTime.Today;
                    }
                }
                else
                {
                    // The share was deleted meanwhile: nothing to save.
                    btnShare.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                // Failures are only logged; the form stays open with whatever was filled in so
                // far.
                Program.WriteLog(ex.ToString());
            }
        }

        private void btnShare_Click(object sender, EventArgs e)
        {
            try
            {
                // The password checks run only when the option is on: both boxes must be non-blank
                // and equal after trimming.
                if (chkPwd.Checked)
                {
                    if (txtPwd.Text.Trim() == "" || txtConfPwd.Text.Trim() == "")
                    {
                        XtraMessageBox.Show(Program.Message("A54"), ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return;
                    }
                    if (txtPwd.Text.Trim() != txtConfPwd.Text.Trim())
                    {
                        XtraMessageBox.Show(Program.Message("A55"), ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return;
                    }
                }
                // The date is compared strictly against today at midnight, so today is accepted
                // and any earlier day is refused.
                if (chkExpiry.Checked && dtExpire.DateTime < DateTime.Today)
                {
                    XtraMessageBox.Show(Program.Message("A365"), ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                ArrayList FieldList = new ArrayList { "SETPWD", "PWD", "EXPIREDT", "TOKENID" };
                // Values line up by index with FieldList, FieldTypeList and lengthList. A
                // switched-off option writes DBNull, which clears a stored password or expiry. The
                // password is saved as typed, without the trim used by the checks.
                ArrayList ValueList = new ArrayList { chkPwd.Checked ? 1 : 0, chkPwd.Checked ? (object)txtPwd.Text : DBNull.Value, chkExpiry.Checked ? (object)dtExpire.DateTime : DBNull.Value, dtLink.Rows[0]["TOKENID"].ToString() };
                ArrayList FieldTypeList = new ArrayList { SqlDbType.Bit, SqlDbType.NVarChar, SqlDbType.DateTime, SqlDbType.Char };
                ArrayList lengthList = new ArrayList { 1, 150, 8, 25 };
                Program.objDB.cmdExecuteNonQuery("UPDATE SHARELINK SET SETPWD=@SETPWD,PWD=@PWD,EXPIREDT=@EXPIREDT WHERE TOKENID=@TOKENID", FieldList, ValueList, FieldTypeList, lengthList);
                string FFID = dtLink.Rows[0]["FFID"].ToString().Trim();
                // The audit remark is formatted from a resource string with the user name, the
                // link as shown, and FFID.
                Program.AddEvent(FFID, Program.AuditEvent.Shared, string.Format(Properties.Resources.AuditRemarks_ShareEdited, Program.strUserName, txtLink.Text.Trim(), FFID), Program.AuditAccess.Access, 2);
                // Setting DialogResult on a modal form closes it, so the caller sees OK only after
                // both the update and the audit call succeeded.
                this.DialogResult = DialogResult.OK;
            }
            catch (Exception ex)
            {
                // On an exception DialogResult is never set, so the dialog stays open.
                Program.WriteLog(ex.ToString());
            }
        }

        /// <summary>
        /// Runs on every toggle, including the one made by Load, and empties both boxes either way;
        /// turning the option off and on again means typing the password again.
        /// </summary>
        private void chkPwd_CheckedChanged(object sender, EventArgs e)
        {
            pnlPwd.Enabled = chkPwd.Checked;
            txtPwd.Text = "";
            txtConfPwd.Text = "";
        }

        private void chkExpiry_CheckedChanged(object sender, EventArgs e)
        {
            pnlDate.Enabled = chkExpiry.Checked;
        }

        /// <summary>
        /// Only enables the two boxes; their current text stays until the user edits it.
        /// </summary>
        private void lnkRest_OpenLink(object sender, DevExpress.XtraEditors.Controls.OpenLinkEventArgs e)
        {
            txtPwd.Enabled = true;
            txtConfPwd.Enabled = true;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }

        private void lnkSharedCopy_OpenLink(object sender, DevExpress.XtraEditors.Controls.OpenLinkEventArgs e)
        {
            try
            {
                // Copies the full link text to the clipboard and confirms with an information
                // message; a clipboard failure is logged.
                Clipboard.SetText(txtLink.Text);
                XtraMessageBox.Show(Program.Message("A362"), ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }
    }
}
