/*
 * Modal login dialog that checks a user name and password against USERMASTER and membership of
 * group GR0001. btnConnect_Click drives the flow: it rejects empty input, encrypts the password
 * with ComFunctions.Encrypt, loads the user row and checks that it is active, then verifies the
 * password through Program.DOMAINUSER_AUTHENTICATION or against the stored value. On success it
 * stores the user in Program.strUserName and Program.strUserId, can write remember-me values to
 * the registry, and closes with DialogResult.OK. Any other close ends the process in
 * frmLogin_FormClosing.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using System.Data;
using Microsoft.Win32;
using DevExpress.XtraEditors;
using DevExpress.LookAndFeel;
using DVCommon;

namespace WebManager
{
    public class frmLogin : DevExpress.XtraEditors.XtraForm
    {
        IContainer components;

        internal DevExpress.XtraEditors.GroupControl grpLogin;
        internal DevExpress.XtraEditors.PictureEdit PicLogin;
        internal DevExpress.XtraEditors.TextEdit txtPasswd;
        internal DevExpress.XtraEditors.TextEdit txtUserName;
        internal System.Windows.Forms.Label lblPasswd;
        internal System.Windows.Forms.Label lblUser;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnConnect;
        internal DevExpress.LookAndFeel.DefaultLookAndFeel defLookFeelLogin;
        internal DevExpress.XtraEditors.CheckEdit chkRemember;

        /// <summary>
        /// Set only after every check passes, and read by frmLogin_FormClosing, so it must be true
        /// before Close is called.
        /// </summary>
        Boolean login = false;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Most sizes and texts come from resources; input is capped at 50 characters for the name
        /// and 75 for the masked password, and AcceptButton makes Enter start a login.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmLogin));
            this.grpLogin = new DevExpress.XtraEditors.GroupControl();
            this.chkRemember = new DevExpress.XtraEditors.CheckEdit();
            this.PicLogin = new DevExpress.XtraEditors.PictureEdit();
            this.txtPasswd = new DevExpress.XtraEditors.TextEdit();
            this.txtUserName = new DevExpress.XtraEditors.TextEdit();
            this.lblPasswd = new System.Windows.Forms.Label();
            this.lblUser = new System.Windows.Forms.Label();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnConnect = new DevExpress.XtraEditors.SimpleButton();
            this.defLookFeelLogin = new DevExpress.LookAndFeel.DefaultLookAndFeel(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.grpLogin)).BeginInit();
            this.grpLogin.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.PicLogin.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPasswd.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUserName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRemember.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // grpLogin
            // 
            this.grpLogin.AppearanceCaption.Font = ((System.Drawing.Font)(resources.GetObject("grpLogin.AppearanceCaption.Font")));
            this.grpLogin.AppearanceCaption.Options.UseFont = true;
            this.grpLogin.Controls.Add(this.chkRemember);
            this.grpLogin.Controls.Add(this.PicLogin);
            this.grpLogin.Controls.Add(this.txtPasswd);
            this.grpLogin.Controls.Add(this.txtUserName);
            this.grpLogin.Controls.Add(this.lblPasswd);
            this.grpLogin.Controls.Add(this.lblUser);
            resources.ApplyResources(this.grpLogin, "grpLogin");
            this.grpLogin.Name = "grpLogin";
            // 
            // chkRemember
            // 
            resources.ApplyResources(this.chkRemember, "chkRemember");
            this.chkRemember.Name = "chkRemember";
            this.chkRemember.Properties.Caption = resources.GetString("cbxRemPass.Properties.Caption");
            // 
            // PicLogin
            // 
            this.PicLogin.EditValue = global::WebManager.Properties.Resources.client_Login;
            resources.ApplyResources(this.PicLogin, "PicLogin");
            this.PicLogin.Name = "PicLogin";
            this.PicLogin.Properties.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("PicLogin.Properties.Appearance.BackColor")));
            this.PicLogin.Properties.Appearance.Options.UseBackColor = true;
            this.PicLogin.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.PicLogin.Properties.ShowMenu = false;
            // 
            // txtPasswd
            // 
            resources.ApplyResources(this.txtPasswd, "txtPasswd");
            this.txtPasswd.Name = "txtPasswd";
            this.txtPasswd.Properties.MaxLength = 75;
            this.txtPasswd.Properties.PasswordChar = '*';
            // 
            // txtUserName
            // 
            resources.ApplyResources(this.txtUserName, "txtUserName");
            this.txtUserName.Name = "txtUserName";
            this.txtUserName.Properties.MaxLength = 50;
            // 
            // lblPasswd
            // 
            resources.ApplyResources(this.lblPasswd, "lblPasswd");
            this.lblPasswd.Name = "lblPasswd";
            // 
            // lblUser
            // 
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.Name = "lblUser";
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnConnect
            // 
            resources.ApplyResources(this.btnConnect, "btnConnect");
            this.btnConnect.Name = "btnConnect";
            this.btnConnect.Click += new System.EventHandler(this.btnConnect_Click);
            // 
            // defLookFeelLogin
            // 
            this.defLookFeelLogin.LookAndFeel.SkinName = "iMaginary";
            // 
            // frmLogin
            // 
            this.AcceptButton = this.btnConnect;
            this.Appearance.ForeColor = ((System.Drawing.Color)(resources.GetObject("frmLogin.Appearance.ForeColor")));
            this.Appearance.Options.UseForeColor = true;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.grpLogin);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnConnect);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmLogin";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmLogin_FormClosing);
            this.Load += new System.EventHandler(this.frmLogin_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grpLogin)).EndInit();
            this.grpLogin.ResumeLayout(false);
            this.grpLogin.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.PicLogin.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPasswd.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUserName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRemember.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        public frmLogin()
        {
            InitializeComponent();
        }

        void btnConnect_Click(object sender, EventArgs e)
        {
            string strLoginPassword = null;
            String strPassword = null;
            String strPasswdterm = null;
            DataTable dtDat = null;
            
            #region Try

            try
            {
                //validation
                if (validation() == true)
                {
                    // validation returns true when input is missing, after it has already shown
                    // its message.
                    return;
                }

                // The query compares this value against UPPER(USERNAME), so the lookup ignores the
                // case of the typed name.
                Program.strUserName = txtUserName.Text.Trim().ToUpper();
                strLoginPassword = ComFunctions.Encrypt(txtPasswd.Text.Trim(), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192);

                // Single quotes are doubled so they stay inside the SQL literal; only rows with
                // DELFLAG '1' count, and only the first row is used below.
                dtDat = Program.objDB.cmdDataTable("SELECT USERID,USERNAME,AUTHENTICATION,COMPUTERNAME,DELFLAG,ACTIVE,LOGIN,PASSWARD, EMAIL FROM USERMASTER WHERE UPPER(USERNAME)='" + Program.strUserName.Replace("'", "''") + "' AND  DELFLAG='1'");

                if (dtDat.Rows.Count < 1)
                {
                    XtraMessageBox.Show(Program.Message("UL1"), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }

                // ACTIVE is unboxed straight to bool, so a DBNull here throws and lands in the
                // outer catch.
                if (!(bool)dtDat.Rows[0]["ACTIVE"])
                {
                    XtraMessageBox.Show(Program.Message("UL2"), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }

                Program.strUserId = dtDat.Rows[0]["USERID"].ToString();

                Object oUserId = Program.objDB.cmdExecuteScalar("SELECT USERID FROM USERGROUP WHERE USERID='" + Program.strUserId.Replace("'", "''") + "' AND GROUPID='GR0001'", false);

                // A scalar whose string form is "-1" counts as not in GR0001; both fields are
                // cleared and focus returns to the user name.
                if (Convert.ToString(oUserId) == "-1")
                {
                    XtraMessageBox.Show(Program.Message("UL3"), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    txtUserName.Text = "";
                    txtPasswd.Text = "";
                    txtUserName.Select();
                    return;
                }

                // A trimmed AUTHENTICATION of "1" selects domain verification; any other value
                // checks the password stored in USERMASTER.
                if (Convert.ToString(dtDat.Rows[0]["AUTHENTICATION"]).Trim() == "1")
                {
                    // Result 1 accepts, and 2 and 3 reject with UL1 and clear both fields; any
                    // other result leaves the switch and goes on to the login step.
                    switch (Program.DOMAINUSER_AUTHENTICATION(txtUserName.Text.Trim(), strLoginPassword))
                    {
                        case 1:
                            strPassword = strLoginPassword;
                            break;
                        case 2:
                            XtraMessageBox.Show(Program.Message("UL1"), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                            txtUserName.Text = "";
                            txtPasswd.Text = "";
                            return;
                        case 3:
                            XtraMessageBox.Show(Program.Message("UL1"), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                            txtUserName.Text = "";
                            txtPasswd.Text = "";
                            return;
                    }
                }
                else
                {
                    strPassword = dtDat.Rows[0]["PASSWARD"].ToString();

                    // A stored value of "-1" is rejected like a wrong password, clearing only the
                    // user name.
                    if (strPassword == "-1")
                    {
                        XtraMessageBox.Show(Program.Message("UL1"), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        txtUserName.Text = "";
                        return;
                    }

                    strPasswdterm = strPassword;
                    // string.Compare without options is case- and culture-sensitive, and any
                    // non-zero result rejects.
                    if (string.Compare(strLoginPassword, strPasswdterm) != 0)
                    {
                        XtraMessageBox.Show(Program.Message("UL1"), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        txtPasswd.Text = "";
                        return;
                    }
                }

                // Set before Close so that frmLogin_FormClosing lets the dialog return instead of
                // ending the process.
                login = true;

                if (chkRemember.Checked)
                {
                    try
                    {
                        // The values are written only if the key under HKEY_LOCAL_MACHINE already
                        // exists; any failure is logged and the login still completes.
                        using (RegistryKey regKey = Registry.LocalMachine.OpenSubKey(@"Software\Melranex\DVWeb", true))
                        {
                            if (regKey != null)
                            {
                                regKey.SetValue("RemPass", "True");
                                regKey.SetValue("UserID", Program.strUserId);
                            }
                        }
                    }
                    catch (Exception exReg)
                    {
                        Program.WriteLog(exReg.ToString());
                    }
                }

                this.DialogResult = DialogResult.OK;
                this.Close();
            }
            catch (Exception ex)
            {
                // Unexpected errors are logged and shown, and the dialog stays open for another
                // attempt.
                Program.WriteLog(ex.ToString());
                XtraMessageBox.Show(ex.Message, DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            #endregion
        }
        void frmLogin_Load(object sender, EventArgs e)
        {
            #region Try

            try
            {
                // Icon failures are only logged, so the dialog still opens.
                Program.LoadApplicationIcon(this);
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }

            #endregion
        }
        /// <summary>
        /// Returns true when the login must not proceed. It checks for an empty or whitespace-only
        /// user name (UL4), then password (UL5), so only the first problem is shown. An exception
        /// returns false, which lets the attempt continue.
        /// </summary>
        bool validation()
        {
            #region Try

            try
            {
                //validation
                if (string.IsNullOrEmpty(txtUserName.Text.Trim()))
                {
                    XtraMessageBox.Show(Program.Message("UL4").ToString(), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return true;
                }

                if (string.IsNullOrEmpty(txtPasswd.Text.Trim()))
                {
                    XtraMessageBox.Show(Program.Message("UL5").ToString(), DVCommon.ModMain.strDVTitleWeb, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return true;
                }

                return false;
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
                return false;
            }

            #endregion
        }
        void btnCancel_Click(object sender, EventArgs e)
        {
            #region Try

            try
            {
                // When this closes the dialog, frmLogin_FormClosing then ends the process, because
                // login is still false.
                this.DialogResult = DialogResult.Cancel;
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }

            #endregion
        }
        void frmLogin_FormClosing(object sender, FormClosingEventArgs e)
        {
            #region Try

            try
            {
                // Any close without a successful login, including Cancel and the title-bar button,
                // terminates the application with exit code 0.
                if (login == false)
                {
                    Environment.Exit(0);
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }

            #endregion
        }
	}
}
