/*
 * Drives the web manager's forms and handlers through reflection: Get reads controls and other
 * fields by name, Call runs event handlers with a null sender, and With and Answer deal with the
 * dialogs a handler opens while the test waits on it. Each test gets a fresh IIS configuration
 * file and a temporary folder, a Web.config, registry values and a web administrator in the
 * database. Shares and SetFileSharePassword add rows and steps for the share tab on top of that.
 * Dispose closes the main form and deletes the temporary folder.
 */
using System;
using System.Collections;
using System.Configuration.Install;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Web.Administration;
using Microsoft.Win32;
using WebManager;
using Xunit;
using Application = System.Windows.Forms.Application;

// The web manager's jobs through its forms and handlers: a portal set up as the
// wizard leaves it (Web.config beside dvWebMgr.exe on the test database DVSBTEST, DB_PASSWORD
// overrides the password), IIS as a configuration file in a temporary folder, and the document
// server stand-in on port 3831 (which refuses web access, as every licence question).
public class WebManagerTests : IDisposable
{
    /// <summary>
    /// Takes in private and static members too, so Get and Call reach the forms' controls and
    /// handlers.
    /// </summary>
    const BindingFlags Any = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static;
    /// <summary>
    /// Both tokens start with "wt", so the cleanup in Shares removes them along with any left from
    /// an earlier run.
    /// </summary>
    const string FileToken = "wtfileaaaaaaaaaaaaaaaaaaa", FolderToken = "wtfoldaaaaaaaaaaaaaaaaaaa";
    static readonly string Conn = "Data Source=localhost;Initial Catalog=DVSBTEST;User ID=DVSBSA;Password=" + (Environment.GetEnvironmentVariable("DB_PASSWORD") ?? "masterkey");
    static readonly string Refused = "The server does not allow web access.";
    readonly string dir = Path.Combine(Path.GetTempPath(), "WebManagerTests-" + Guid.NewGuid().ToString("N"));
    frmWebManager main;

    /// <summary>
    /// Runs once before the class's first test, so one document server serves every test.
    /// </summary>
    static WebManagerTests()
    {
        var settings = new DocumentServer.ServerSettings { SQLInstanceName = "localhost", DBName = "DVSBTEST", DBUser = "DVSBSA" };
        try { new DocumentServer.DocumentServer(settings).Start(); }
        catch (System.Net.Sockets.SocketException) { } // a stand-in already serves the port
    }

    public WebManagerTests()
    {
        Directory.CreateDirectory(dir);
        // Set before any ServerManager is made, because its constructor reads this path; each test
        // thus works on its own copy.
        Environment.SetEnvironmentVariable("IIS_APPHOST_CONFIG", Path.Combine(dir, "applicationHost.config"));
        File.WriteAllText(Path.Combine(dir, "applicationHost.config"), "<configuration><system.applicationHost><applicationPools><add name='MelranexAppPool' state='Started' /></applicationPools><sites>" +
            "<site name='MelranexWeb' id='1' state='Started'><application path='/'><virtualDirectory path='/' physicalPath='" + dir + "' /></application>" +
            "<bindings><binding protocol='http' bindingInformation='*:8080:127.0.0.1' /></bindings><applicationDefaults applicationPool='MelranexAppPool' /></site></sites></system.applicationHost></configuration>");
        Program.Applocation();
        Directory.CreateDirectory(Path.Combine(Program.appPath, "images"));
        WriteConfig("en-US");
        // No login is remembered at the start: RemPass is False and no user id is stored.
        var key = Registry.LocalMachine.CreateSubKey(@"Software\Melranex\DVWeb");
        key.SetValue("RemPass", "False");
        key.SetValue("UserID", "");
        Program.LocRM = new System.Resources.ResourceManager("WebManager.messages", typeof(Program).Assembly);
        Program.WebSiteName = "MelranexWeb";
        Program.objDB = new DBOperation.clsSQLDBOperation(Conn);
        // A web administrator of the tests' own: webadmin, password "pw" as the user admin stores it.
        Sql("DELETE FROM USERGROUP WHERE USERID='UR0901'");
        Sql("DELETE FROM USERMASTER WHERE USERID='UR0901'");
        // The password is stored through EncryptString, as the LogIn helper's "pw" must match it.
        Sql("INSERT INTO USERMASTER (USERID, USERNAME, PASSWARD, DELFLAG, ACTIVE, AUTHENTICATION) VALUES ('UR0901', 'webadmin', @P, '1', 1, 'MELRANEX')", DVCommon.ModMain.EncryptString("pw"));
        Sql("INSERT INTO USERGROUP (USERID, GROUPID) VALUES ('UR0901', 'GR0001')");
    }

    public void Dispose()
    {
        // Only set when the test called Open.
        if (main != null) main.Dispose();
        if (Directory.Exists(dir)) Directory.Delete(dir, true);
    }

    void WriteConfig(string culture)
    {
        File.WriteAllText(Path.Combine(Program.appPath, "Web.config"), "<configuration><appSettings><add key='LNCulture' value='" + culture + "' /><add key='DocsServer' value='127.0.0.1' />" +
            "<add key='InstallbyUs' value='True' /><add key='SiteName' value='http://127.0.0.1:8080' /><add key='AppPath' value='" + dir + "' /><add key='RemeberMe' value='False' />" +
            "<add key='MaxSize' value='20971520' /><add key='MaxFileCount' value='20' /><add key='WebSite' value='MelranexWeb' /></appSettings>" +
            "<connectionStrings><add name='ConnStr' connectionString='" + Conn + "' /></connectionStrings><system.web><sessionState mode='InProc' timeout='20' /></system.web></configuration>");
    }

    /// <summary>
    /// The value of the appSettings entry with that key in the current Web.config.
    /// </summary>
    static string Setting(string key) { return Program.getXmlNode("add", key, Path.Combine(Program.appPath, "Web.config")); }

    static void Sql(string sql, params object[] values)
    {
        // With values, the one parameter name P goes with @P in the SQL; without any, both lists
        // are null.
        Program.objDB.cmdExecuteNonQuery(sql, values.Length == 0 ? null : new ArrayList { "P" }, values.Length == 0 ? null : new ArrayList(values));
    }

    static object Scalar(string sql) { return Program.objDB.cmdExecuteScalar(sql, false); }

    /// <summary>
    /// Reads a field by name even when it is private; T must match the field's type or the cast
    /// throws.
    /// </summary>
    static T Get<T>(object o, string name) { return (T)o.GetType().GetField(name, Any).GetValue(o); }

    static void Call(object o, string handler)
    {
        MethodInfo m = o.GetType().GetMethod(handler, Any);
        // The second argument is EventArgs.Empty when the handler takes plain EventArgs and null
        // for any other argument type.
        m.Invoke(o, new object[] { null, m.GetParameters()[1].ParameterType == typeof(EventArgs) ? EventArgs.Empty : null });
    }

    frmWebManager Open()
    {
        // Kept in main so Dispose closes it; DoEvents lets the queued window messages run before
        // the test reads the controls.
        main = new frmWebManager();
        main.Show();
        Application.DoEvents();
        return main;
    }

    // Runs act; every window it opens meanwhile is handed to handle, which answers and closes it.
    static void With(Action act, Action<Form> handle)
    {
        // A Windows Forms timer ticks on the UI thread, and a modal dialog runs its own message
        // loop, so the ticks go on while act waits for that dialog; every 50 ms each visible form
        // other than the main window is handed over.
        var timer = new Timer { Interval = 50 };
        // The open forms are copied to a list first, as handle may close one of them during the
        // loop.
        timer.Tick += (s, e) => { foreach (Form f in Application.OpenForms.Cast<Form>().ToList()) if (f.Visible && f is frmWebManager == false) handle(f); };
        timer.Start();
        try { act(); } finally { timer.Dispose(); }
    }

    // Answers act's message boxes with that button (OK where there is none); gives the last text shown.
    static string Answer(DialogResult answer, Action act)
    {
        string text = null;
        With(act, f =>
        {
            // Other windows are left to the test; the message box's text and buttons are read from
            // its private fields.
            if (f.GetType().Name != "MessageBoxForm") return;
            text = Get<string>(f, "msgbox_text");
            var buttons = Get<Button[]>(f, "buttons").Where(b => b != null).ToList();
            (buttons.FirstOrDefault(b => b.DialogResult == answer) ?? buttons.First()).PerformClick();
        });
        // Null when no message box was shown.
        return text;
    }

    static void LogIn(Form f)
    {
        // Skips every other window, so it can serve as a With handler.
        if (!(f is frmLogin)) return;
        Get<Control>(f, "txtUserName").Text = "webadmin";
        Get<Control>(f, "txtPasswd").Text = "pw";
        Get<Button>(f, "btnConnect").PerformClick();
    }

    void Shares()
    {
        // Earlier runs' rows go first, so the inserts below do not meet the same keys twice.
        Sql("DELETE FROM SHARELINK WHERE TOKENID STARTING WITH 'wt'");
        Sql("DELETE FROM CONTAINER WHERE FILEID = 'FL09910001'");
        Sql("DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID IN ('FD09910001', 'FD09910002')");
        // Cabinet FD09910001 holds folder FD09910002, which holds the file wt.pdf; the file's
        // share has no password, the folder's has "old".
        Sql("INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERDESC, OWNERID, SECURITYID) VALUES ('FD09910001', 'WT Cabinet', 'cabinet', 'UR0001', 'SE00000000')");
        Sql("INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERDESC, FOLDERHEADER) VALUES ('FD09910002', 'WT Folder', 'folder', 'FD09910001')");
        Sql("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILEDESC, FILESIZE) VALUES ('FL09910001', 'wt.pdf', 'FD09910002', 'file', 4096)");
        Sql("INSERT INTO SHARELINK (TOKENID, FFID, USERID, SETPWD) VALUES ('" + FileToken + "', 'FL09910001', 'UR0901', 0)");
        Sql("INSERT INTO SHARELINK (TOKENID, FFID, USERID, SETPWD, PWD) VALUES ('" + FolderToken + "', 'FD09910002', 'UR0901', 1, 'old')");
        Open().selectTab("SHARE");
    }

    void Focus(string token)
    {
        var grid = Get<DevExpress.XtraGrid.Views.Grid.GridView>(main, "gvShare");
        // Throws when no row of the share grid carries that token.
        grid.FocusedRowHandle = Enumerable.Range(0, grid.RowCount).First(i => grid.GetRowCellValue(i, "TOKENID").ToString() == token);
    }

    /// <summary>The share tab's Edit on the file's share: password "s3" set and shared.</summary>
    void SetFileSharePassword()
    {
        Shares();
        Focus(FileToken);
        With(() => Call(main, "btnEdit_Click"), f =>
        {
            if (!(f is frmShareConfig)) return;
            Get<DevExpress.XtraEditors.CheckEdit>(f, "chkPwd").Checked = true;
            Get<Control>(f, "txtPwd").Text = "s3";
            Get<Control>(f, "txtConfPwd").Text = "s3";
            Get<Button>(f, "btnShare").PerformClick();
        });
    }

    [Fact]
    public void SetupWizardStopsWhenTheServerRefusesWebAccess()
    {
        using (var wizard = new frmInstaller())
        {
            wizard.Show();
            Get<Control>(wizard, "txtServerName").Text = "127.0.0.1";
            Assert.Equal(Refused, Answer(DialogResult.OK, () => Call(wizard, "btnNext_Click")));
        }
        // The refusal stops the wizard before it adds the /Docs application to the site.
        Assert.Null(new ServerManager().Sites["MelranexWeb"].Applications["/Docs"]);
    }

    [Fact]
    public void AnAdministratorLogsInAndIsRemembered()
    {
        using (var login = new frmLogin())
        {
            login.Show();
            Get<DevExpress.XtraEditors.CheckEdit>(login, "chkRemember").Checked = true;
            LogIn(login);
            Assert.Equal(DialogResult.OK, login.DialogResult);
        }
        // With Remember checked the user id is written to the registry, and Program.login then
        // succeeds from it.
        Assert.Equal("UR0901", Registry.LocalMachine.OpenSubKey(@"Software\Melranex\DVWeb").GetValue("UserID"));
        Assert.True(Program.login());
    }

    [Fact]
    public void LogoutForgetsTheLoginAndAsksAgain()
    {
        // Set to True first, so the assertion below shows the logout clearing it.
        Registry.LocalMachine.CreateSubKey(@"Software\Melranex\DVWeb").SetValue("RemPass", "True");
        // The logout opens the login window, which LogIn answers.
        With(() => Call(Open(), "btnLogout_Click"), LogIn);
        Assert.Equal("False", Registry.LocalMachine.OpenSubKey(@"Software\Melranex\DVWeb").GetValue("RemPass"));
        Assert.Equal("UR0901", Program.strUserId);
        Assert.True(main.Visible);
    }

    [Fact]
    public void SiteInformationShowsPoolAddressAndBindings()
    {
        Open();
        Assert.Equal(Program.appPoolName, Get<Control>(main, "lblAppPool").Text);
        var bindings = Get<DevExpress.XtraGrid.Views.Grid.GridView>(main, "gvBinding");
        Assert.Equal("http://127.0.0.1", bindings.GetRowCellValue(0, "Site Name"));
        Assert.Equal("8080", bindings.GetRowCellValue(0, "Port"));
    }

    [Fact]
    public void ThePortalAddressGetsItsNewPortAfterTheHost()
    {
        Open();
        Call(main, "btnSiteUrlEdit_Click");
        Get<Control>(main, "txtPort").Text = "8081";
        // The same handler runs twice: once before the port is typed and once, answered Yes, to
        // apply it.
        Answer(DialogResult.Yes, () => Call(main, "btnSiteUrlEdit_Click"));
        Assert.Equal("http://127.0.0.1:8081/", Setting("SiteName"));
        // The host is kept and the new port follows it, in Web.config and in the WEBHOST server
        // setting alike.
        Assert.Equal("http://127.0.0.1:8081/", Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='WEBHOST'"));
    }

    [Fact]
    public void TheAppPoolStopsAndRestarts()
    {
        var grid = Get<DevExpress.XtraGrid.Views.Grid.GridView>(Open(), "gvWeb");
        Assert.Equal(Program.appPoolName, grid.GetRowCellValue(0, "Name"));
        grid.FocusedRowHandle = 0;
        Call(main, "btnStop_Click");
        // A fresh ServerManager reads the file, so this shows the stop was written there at once.
        Assert.Equal(ObjectState.Stopped, new ServerManager().ApplicationPools[Program.appPoolName].State);
        Assert.Equal("Stopped", grid.GetRowCellValue(0, "Status"));
        Call(main, "bntRestart_Click");
        Assert.Equal(ObjectState.Started, new ServerManager().ApplicationPools[Program.appPoolName].State);
    }

    [Fact]
    public void IisManagerStartsWhereItExists()
    {
        // An inetmgr.exe on the PATH (this machine has none) that leaves a mark when started.
        string mark = Path.Combine(dir, "started");
        // A shell script under that name, made executable and put first on the PATH; the PATH is
        // restored in finally whatever happens.
        File.WriteAllText(Path.Combine(dir, "inetmgr.exe"), "#!/bin/sh\ntouch '" + mark + "'\n");
        Process.Start("chmod", "+x " + Path.Combine(dir, "inetmgr.exe")).WaitForExit();
        string path = Environment.GetEnvironmentVariable("PATH");
        Environment.SetEnvironmentVariable("PATH", dir + ":" + path);
        try { Call(Open(), "hyperLinkEdit1_OpenLink"); }
        finally { Environment.SetEnvironmentVariable("PATH", path); }
        // Waits up to 5 seconds (50 × 100 ms), as the started process runs on its own.
        for (int i = 0; i < 50 && !File.Exists(mark); i++) System.Threading.Thread.Sleep(100);
        Assert.True(File.Exists(mark));
    }

    [Fact]
    public void ServerChangeStopsWhenTheServerRefusesWebAccess()
    {
        Open();
        Get<Control>(main, "txtServerName").Text = "127.0.0.1";
        Assert.Equal(Refused, Answer(DialogResult.OK, () => Call(main, "btnSrvChange_Click")));
        // After the refusal the connection string in Web.config is still the test database's.
        Assert.Equal(Conn, Program.getXmlNode("add", "ConnStr", Path.Combine(Program.appPath, "Web.config")));
    }

    [Fact]
    public void PortalOptionsAreWrittenToWebConfig()
    {
        Open().selectTab("CONFIGURATION");
        Get<DevExpress.XtraEditors.SpinEdit>(main, "spSession").Value = 30;
        // The session timeout goes to Web.config as soon as the value changes, with no button
        // pressed.
        Assert.Equal("30", Program.getXmlNode("sessionState", "InProc", Path.Combine(Program.appPath, "Web.config")));
        Get<Control>(main, "txtFileSize").Text = "5";
        Call(main, "btnFileSize_Click");
        // 5 MB is written in bytes: 5 × 1048576 = 5242880.
        Assert.Equal("5242880", Setting("MaxSize"));
        Get<DevExpress.XtraEditors.RadioGroup>(main, "rdLogin").SelectedIndex = 1;
        Answer(DialogResult.Yes, () => Call(main, "simpleButton1_Click"));
        Assert.Equal("True", Setting("RemeberMe"));
    }

    [Fact]
    public void ConnectedWebUsersAreListed()
    {
        // Deleted before Open and inserted after it, so only the refresh can bring the new row
        // into the grid.
        Sql("DELETE FROM WEBUSERLOGIN WHERE USERID = 'UR0901'");
        Open();
        Sql("INSERT INTO WEBUSERLOGIN (USERID, IPADDRESS, LOGINTIME, LOGINFROM) VALUES ('UR0901', '10.0.0.7', CURRENT_TIMESTAMP, 'Web')");
        Call(main, "btnRefreshUser_Click");
        var users = Get<DevExpress.XtraGrid.Views.Grid.GridView>(main, "gvUser");
        Assert.Contains(Enumerable.Range(0, users.RowCount), i => (string)users.GetRowCellValue(i, "IPADDRESS") == "10.0.0.7" && (string)users.GetRowCellValue(i, "USERNAME") == "webadmin");
    }

    [Fact]
    public void PublicSharesAreListedWithTheirPlace()
    {
        Shares();
        Focus(FolderToken);
        // The tooltip is the shared folder's place: its cabinet, then the folder.
        Assert.Equal(@"WT Cabinet\WT Folder", Get<DevExpress.XtraGrid.Views.Grid.GridView>(main, "gvShare").GetFocusedRowCellValue("TOOLTIP"));
    }

    [Fact]
    public void AShareGetsAPasswordAndTheChangeIsAudited()
    {
        Sql("DELETE FROM AUDITEVENT WHERE FILEID = 'FL09910001'");
        SetFileSharePassword();
        Assert.Equal("s3", Scalar("SELECT PWD FROM SHARELINK WHERE TOKENID = '" + FileToken + "'"));
        Assert.Equal(24, Convert.ToInt32(Scalar("SELECT EVENTID FROM AUDITEVENT WHERE FILEID = 'FL09910001'")));
    }

    [Fact]
    public void AShareIsDeleted()
    {
        Shares();
        Focus(FileToken);
        Answer(DialogResult.Yes, () => Call(main, "btnDelete_Click"));
        // The query finds no row once the share is deleted, which Scalar returns as "-1".
        Assert.Equal("-1", Scalar("SELECT TOKENID FROM SHARELINK WHERE TOKENID = '" + FileToken + "'"));
    }

    [Fact]
    public void AShareLinkIsCopied()
    {
        Shares();
        Focus(FileToken);
        Answer(DialogResult.OK, () => Call(main, "btnCopy_Click"));
        // The copied link is the portal address from Web.config followed by SharedLink.aspx and
        // the token.
        Assert.Equal("http://127.0.0.1:8080/SharedLink.aspx?TokenID=" + FileToken, Clipboard.GetText());
    }

    [Fact]
    public void TheLogoIsWritten()
    {
        string logo = Path.Combine(Program.appPath, "images", "logo.png");
        // Deleted first, so the file can only be there if Apply writes it.
        if (File.Exists(logo)) File.Delete(logo);
        Get<DevExpress.XtraEditors.PictureEdit>(Open(), "peLogo").Image = new Bitmap(130, 40);
        Call(main, "btnLogoApply_Click");
        // The written image has the 130 × 40 size of the bitmap put in the picture box.
        using (var written = Image.FromFile(logo)) Assert.Equal(new Size(130, 40), written.Size);
    }

    [Fact]
    public void AboutShowsTheDistributorForTurkish()
    {
        // The Turkish culture must be in Web.config before the main form opens.
        WriteConfig("tr-TR");
        Open().selectTab("ABOUT");
        Assert.StartsWith("About Web Manager", Get<Control>(main, "lblAbout").Text);
        Assert.True(Get<Control>(main, "pnlDistributor").Visible);
    }

    [Fact]
    public void AHelpLinkIsHandedToTheShell()
    {
        // No browser here: the attempt shows in the program's log.
        string log = Path.Combine(Application.StartupPath, "Log", "DVWeb_Log.log");
        // Only the log text written after this point is searched.
        long before = File.Exists(log) ? new FileInfo(log).Length : 0;
        Call(Open(), "lnkOnlineHelp_OpenLink");
        Assert.Contains("Win32Exception", File.ReadAllText(log).Substring((int)before));
    }

    [Fact]
    public void SetupRestoresAMissingWebConfigWhenThePoolExists()
    {
        // With Web.config gone, Install writes a new one with default values and records the
        // folder in the saved state and the registry.
        File.Delete(Path.Combine(Program.appPath, "Web.config"));
        var state = new Hashtable();
        new installer { Context = new InstallContext(null, new[] { "ALLUSERS=1" }) }.Install(state);
        Assert.Equal("en-US", Setting("LNCulture"));
        Assert.Equal("", Setting("DocsServer"));
        Assert.Equal(Program.appPath, state["APPATH"]);
        Assert.Equal(Program.appPath, Registry.LocalMachine.OpenSubKey(@"Software\Melranex\DVWeb").GetValue("appath"));
    }

    [Fact]
    public void UninstallRemovesTheSitePoolFolderAndKey()
    {
        string folder = Path.Combine(dir, "portal");
        Directory.CreateDirectory(folder);
        File.WriteAllText(Path.Combine(folder, "Web.config"), "<configuration />");
        // The saved state a new installation leaves behind: its site name, that it was not for all
        // users, and the portal folder.
        new installer().Uninstall(new Hashtable { { "STATUS", "NEW" }, { "SITE", "MelranexWeb" }, { "ALLUSER", false }, { "APPATH", folder } });
        var iis = new ServerManager();
        Assert.Null(iis.Sites["MelranexWeb"]);
        Assert.Null(iis.ApplicationPools[Program.appPoolName]);
        Assert.False(Directory.Exists(folder));
        Assert.Null(Registry.LocalMachine.OpenSubKey(@"Software\Melranex\DVWeb"));
    }

    [Fact]
    public void UninstallOptionsDialogGivesTheChoice()
    {
        using (var options = new frmUninstaller())
        {
            options.Show();
            Assert.Equal(DVCommon.ModMain.strDVTitleWeb, options.Text);
            Get<DevExpress.XtraEditors.RadioGroup>(options, "rgUnistall").SelectedIndex = 1;
            Get<Button>(options, "btnOk").PerformClick();
            Assert.Equal(DialogResult.OK, options.DialogResult);
        }
    }

    [Fact]
    public void AnAuditEventIsRecorded()
    {
        Sql("DELETE FROM AUDITEVENT WHERE FILEID = 'FL09910002'");
        Program.AddEvent("FL09910002", Program.AuditEvent.Shared, "test remark", Program.AuditAccess.Access);
        Assert.Equal("test remark", Scalar("SELECT REMARKS FROM AUDITEVENT WHERE FILEID = 'FL09910002'"));
    }

    [Fact]
    public void TheAuditedShareChangeCarriesTheLoggedInUser()
    {
        Sql("DELETE FROM AUDITEVENT WHERE FILEID = 'FL09910001'");
        using (var login = new frmLogin())
        {
            login.Show();
            LogIn(login);
        }
        SetFileSharePassword();
        Assert.Equal("UR0901", Scalar("SELECT USERID FROM AUDITEVENT WHERE FILEID = 'FL09910001'"));
    }

    [Fact]
    public void TheDatabaseVersionIsChecked()
    {
        Program.SQLinstaceName = "localhost";
        Program.dbName = "DVSBTEST";
        Program.DBpwd = Environment.GetEnvironmentVariable("DB_PASSWORD") ?? "masterkey";
        using (var wizard = new frmInstaller())
            Assert.True((bool)typeof(frmInstaller).GetMethod("checkDBversion", Any).Invoke(wizard, null));
    }

    [Fact]
    public void ADesktopShortcutIsCreated()
    {
        // Made in the temporary folder, so Dispose removes it.
        string link = Path.Combine(dir, "Web Manager.lnk");
        Program.CreateShortCut(link, Path.Combine(Program.appPath, "dvWebMgr.exe"));
        Assert.True(File.Exists(link));
    }
}
