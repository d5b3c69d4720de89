/*
 * Registers desktop and start menu shortcuts, registry defaults and an IIS configuration for the
 * web manager during setup, and removes them again at uninstall. Install records whether setup is
 * for all users, seeds registry values, and checks IIS for a fixed application pool name. When
 * that pool is absent it writes Web.config from an embedded resource and asks through a dialog
 * whether to use an existing site or a new one, then saves that choice in the state dictionary.
 * Uninstall reads those saved keys back to decide what to remove from IIS, then deletes shortcuts,
 * Web.config, the registry key and the install folder. Each step logs its exceptions instead of
 * rethrowing them.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Microsoft.Win32;
using DevExpress.XtraEditors;
using System.Collections;
using System.IO;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Reflection;
using System.Data.SqlClient;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;
using DVCommon;
using Microsoft.Web.Administration;
using System.Configuration.Install;
using System.Configuration;
using Microsoft.VisualBasic;
using System.Drawing.Drawing2D;
using System.Net.NetworkInformation;
using System.Linq;
using System.Xml.Serialization;
using System.Reflection.Emit;

namespace WebManager
{
    [RunInstaller(true)]
    public partial class installer : System.Configuration.Install.Installer
    {

        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Set only by Install and read by AddProgramFiles, so AddProgramFiles has to run after the
        /// ALLUSERS check in Install to pick the right locations.
        /// </summary>
        private bool blnAllUser = false;
        /// <summary>
        /// Working paths shared between the shortcut steps. They are overwritten on each use and
        /// carry no value from one call to the next.
        /// </summary>
        private string deskTop = null;
        private string startProgram = null;

        /// <summary>
        /// Used only by GetAllUsersMenuFolder. It returns an HRESULT, where 0 means success, and
        /// fills the caller's buffer with the folder path.
        /// </summary>
        [DllImport("shfolder.dll", CharSet = CharSet.Unicode)]
        public static extern int SHGetFolderPath(IntPtr owner, int folder, IntPtr token, int flags, System.Text.StringBuilder path);

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }

        public installer()
        {
            InitializeComponent();
        }

        public override void Install(IDictionary stateSaver)
        {
            try
            {
                base.Install(stateSaver);

                // Only an empty ALLUSERS value counts as a per-user install. Any other value takes
                // the all-users branch, and the same flag is saved under ALLUSER for Uninstall.
                if (this.Context.Parameters["ALLUSERS"] == "")
                {
                    stateSaver.Add("ALLUSER", false);
                    blnAllUser = false;
                }
                else
                {
                    stateSaver.Add("ALLUSER", true);
                    blnAllUser = true;
                }

                // Runs before any read of Program.appPath below, because the registry entry, the
                // Web.config path and APPATH all depend on it.
                Program.Applocation();
                //One time setting for remember me and remembered user.
                SetRegistryValue("RemPass", "False");
                // SetRegistryValue writes only when the value is absent, so a reinstall keeps an
                // existing remembered user and remember-me flag.
                SetRegistryValue("UserID", "");

                //Application path
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVWeb", true).SetValue("appath", Program.appPath);

                ServerManager iisManager = new ServerManager();
                bool apppoolExist = false;
                try
                {
                    foreach (ApplicationPool site in iisManager.ApplicationPools)
                    {
                        // Compares names case-insensitively, so a pool that differs from the fixed
                        // name only in letter case still counts as existing. If the enumeration
                        // throws, apppoolExist stays false and the first-install path below runs.
                        if (site.Name.ToUpper() == ("MelranexAppPool").ToUpper())
                        {
                            Program.WriteLog("Application pool is already exist during setup.");
                            apppoolExist = true;
                            break;
                        }
                    }
                }
                catch (Exception appPlexc)
                {
                    Program.WriteLog("Exception while check application pool exist or not during setup");
                    Program.WriteLog(appPlexc.ToString());
                }

                // No pool means a first-time setup: Web.config is replaced and the user picks a
                // site. An existing pool only gets a missing Web.config restored, no dialog is
                // shown, and no STATUS, SITE or APP is saved.
                if (!apppoolExist)
                {
                    try
                    {
                        if (File.Exists(Program.appPath + "\\Web.config"))
                        {
                            // Removes any old Web.config so that the copy from the embedded
                            // resource below starts from an empty file.
                            File.Delete(Program.appPath + "\\Web.config");
                        }
                    }
                    catch (Exception delTempFle)
                    {
                        Program.WriteLog(delTempFle.ToString());
                    }

                    Rectangle workingArea = Rectangle.Empty;
                    // An invisible, topmost 1x1 form that takes no taskbar slot. It is passed as
                    // the owner to ShowDialog so the setup dialog has a foreground window to sit
                    // on, and it is closed once the dialog returns.
                    Form ownerForm = new Form();
                    ownerForm.Size = new Size(1, 1);
                    ownerForm.StartPosition = FormStartPosition.CenterScreen;
                    workingArea = SystemInformation.VirtualScreen;
                    ownerForm.Location = new Point(workingArea.Bottom + 10, workingArea.Right + 10);
                    ownerForm.ControlBox = false;
                    ownerForm.ShowInTaskbar = false;
                    ownerForm.Opacity = 0;
                    ownerForm.Show();
                    ownerForm.Focus();
                    ownerForm.BringToFront();
                    ownerForm.TopMost = true;

                    try
                    {
                        // Copies the embedded resource WebManager.Web.config into the install
                        // folder through ReadWriteStream. FileMode.Create truncates any file that
                        // is still there.
                        FileStream tmpfile = new FileStream(Program.appPath + "\\Web.config", FileMode.Create);
                        System.IO.Stream fileData = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("WebManager.Web.config");
                        ReadWriteStream(fileData, tmpfile);
                        fileData.Close();
                        tmpfile.Close();
                    }
                    catch (Exception webError)
                    {
                        Program.WriteLog("Exception while copy Web.config file to " + Program.appPath + " during setup");
                        Program.WriteLog(webError.ToString());
                    }

                    frmInstaller installerForm = new frmInstaller();
                    installerForm.Activate();
                    installerForm.Focus();
                    installerForm.BringToFront();
                    installerForm.TopMost = true;
                    // The outcome is taken only from the radio group indexes. If neither group has
                    // index 0, no STATUS is saved, and Uninstall will then skip the IIS removal.
                    installerForm.ShowDialog(ownerForm);
                    // The existing-site choice wins when both groups are at index 0. The
                    // application name is trimmed, and Uninstall later matches it as the path "/"
                    // + APP.
                    if (installerForm.rgExistingWebsite.SelectedIndex == 0)
                    {
                        stateSaver.Add("STATUS", "EXISTING");
                        stateSaver.Add("SITE", installerForm.cmbExistingSite.Text);
                        stateSaver.Add("APP", installerForm.txtApplicationName.Text.Trim());
                    }
                    else if (installerForm.rgNewSite.SelectedIndex == 0)
                    {
                        //A new website named "MelranexWeb" is added in IIS.
                        stateSaver.Add("STATUS", "NEW");
                        stateSaver.Add("SITE", "MelranexWeb");
                    }
                    // Closed only after ShowDialog returns, so the owner stays alive for the whole
                    // modal session.
                    ownerForm.Close();
                }
                else
                {
                    try
                    {
                        if (!File.Exists(Program.appPath + "\\Web.config"))
                        {
                            Program.WriteLog("Application pool exist but Melranex could not find Web.config file in " + Program.appPath);
                            FileStream tmpfile = new FileStream(Program.appPath + "\\Web.config", FileMode.Create);
                            System.IO.Stream fileData = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("WebManager.Web.config");
                            ReadWriteStream(fileData, tmpfile);
                            fileData.Close();
                            tmpfile.Close();
                        }
                    }
                    catch (Exception webEx)
                    {
                        Program.WriteLog("Error while replace Web.config file in " + Program.appPath);
                        Program.WriteLog(webEx.ToString());
                    }
                }

                //stuff that need to be saved during setup
                stateSaver.Add("APPATH", Program.appPath);

                // Runs last in Install, after APPATH is saved in either branch. It uses blnAllUser
                // as set above to choose between the all-users and the per-user shortcut
                // locations.
                AddProgramFiles();


            }
            catch (Exception Ex)
            {
                // Any exception from the body is logged and not rethrown, so setup goes on even
                // when stateSaver is only partly filled.
                Program.WriteLog(Ex.ToString());
            }
        }

        public override void Uninstall(IDictionary savedState)
        {
            try
            {
                // Uninstall depends on the keys saved at install time. If SITE, APP or
                // ALLUSER is missing, the outer catch skips everything after that point, including
                // the registry and folder removal.
                if (Convert.ToString(savedState["STATUS"]) == "EXISTING")
                {
                    Program.WriteLog("Melranex found existing website feature while uninstalling Melranex Web \n" +
                        "SITE NAME " + savedState["SITE"].ToString() +
                        "APPLICATION NAME " + savedState["APP"].ToString());
                    ServerManager iisManager = new ServerManager();
                    SiteCollection iisSites = iisManager.Sites;
                    try
                    {
                        // Only the application is removed. The existing site itself stays. The
                        // break stops the loop right after Remove changes the collection that is
                        // being walked. Example: APP "dvweb" matches the path "/dvweb".
                        foreach (Microsoft.Web.Administration.Application appToRemove in iisSites[savedState["SITE"].ToString()].Applications)
                        {
                            if (appToRemove.Path.ToString() == ("/" + savedState["APP"].ToString()))
                            {
                                iisSites[savedState["SITE"].ToString()].Applications.Remove(appToRemove);
                                break;
                            }
                        }
                    }
                    catch (Exception delAppExc)
                    {
                        Program.WriteLog("Error while remove the application from existing site. " + delAppExc.ToString());
                    }

                    try
                    {
                        // The pool is looked up by its fixed name. Any failure is logged, and
                        // CommitChanges below still runs so the application removal is kept.
                        ApplicationPool apooltodel = iisManager.ApplicationPools["MelranexAppPool"];
                        iisManager.ApplicationPools.Remove(apooltodel);
                    }
                    catch (Exception apooldelExc)
                    {
                        Program.WriteLog("Error while remove the Application Pool from existing application. " + apooldelExc.ToString());
                    }


                    // Nothing removed through this ServerManager reaches the IIS configuration
                    // until CommitChanges runs, and it writes every pending change at once.
                    iisManager.CommitChanges();

                }
                else if (Convert.ToString(savedState["STATUS"]) == "NEW")
                {
                    Program.WriteLog("Uninstaller found website is created by the Melranex");
                    ServerManager iisManager = new ServerManager();
                    SiteCollection iisSites = iisManager.Sites;
                    try
                    {
                        foreach (Site siteToRemove in iisManager.Sites)
                        {
                            // The site name is matched exactly and case-sensitively against the
                            // saved SITE value. The break keeps the loop from going on after the
                            // collection has changed.
                            if (siteToRemove.Name == savedState["SITE"].ToString())
                            {
                                iisManager.Sites.Remove(siteToRemove);
                                break;
                            }
                        }
                    }
                    catch (Exception siteremoveExc)
                    {
                        Program.WriteLog("Error while remove the website created by Melranex " + siteremoveExc.ToString());
                    }

                    try
                    {
                        ApplicationPool apooltodel = iisManager.ApplicationPools["MelranexAppPool"];
                        iisManager.ApplicationPools.Remove(apooltodel);
                    }
                    catch (Exception apooldelExc)
                    {
                        Program.WriteLog("Error while remove the Application Pool from Melranex website. " + apooldelExc.ToString());
                    }
                    // Commits the site and pool removals together, as in the existing-site branch.
                    iisManager.CommitChanges();

                }

                try
                {
                    // A missing or non-boolean ALLUSER throws here. The catch just below handles
                    // it, so the Web.config, registry and folder removal after it still run.
                    if ((bool)savedState["ALLUSER"] == true)
                    {
                        try
                        {
                            IWshRuntimeLibrary.WshShellClass wsh = null;
                            wsh = new IWshRuntimeLibrary.WshShellClass();
                            deskTop = wsh.SpecialFolders.Item("Desktop").ToString();

                        }
                        catch (Exception) { }
                        deskTop = deskTop.Substring(0, deskTop.LastIndexOf("\\"));
                        deskTop = deskTop.Substring(0, deskTop.LastIndexOf("\\") + 1) + "All Users\\Desktop";
                        ShortcutDelete(deskTop + "\\Melranex Web Manager.lnk");
                        startProgram = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Programs);
                        // The all-users start menu path is built the same way Install builds it,
                        // through GetAllUsersMenuFolder.
                        startProgram = GetAllUsersMenuFolder() + "\\Programs";
                        StartupProgramDelete(startProgram + "\\Melranex Web Manager");
                    }
                    //For the individual user remove program icon and shortcut
                    ShortcutDelete(System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) + "\\Melranex Web Manager.lnk");
                    StartupProgramDelete(System.Environment.GetFolderPath(Environment.SpecialFolder.Programs) + "\\Melranex Web Manager");
                }
                catch (Exception Ex)
                {
                    Program.WriteLog(Ex.ToString());
                }

                //Delete web.config file from the application directory
                try
                {
                    // APPATH is the folder saved by Install. If that key is missing, the exception
                    // is logged here and the later steps still run.
                    if (File.Exists(savedState["APPATH"].ToString() + "\\Web.config"))
                    {
                        File.Delete(savedState["APPATH"].ToString() + "\\Web.config");
                    }
                }
                catch (Exception tmpFile)
                {
                    Program.WriteLog(tmpFile.ToString());
                }
                //delete the installer path entry from the registry
                try
                {
                    // Removes the whole key tree, including the appath, RemPass and UserID values
                    // written during Install.
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("Software\\Melranex\\DVWeb");

                }
                catch (Exception regDelEx)
                {
                    Program.WriteLog(regDelEx.ToString());
                }

                try
                {
                    if (Directory.Exists(savedState["APPATH"].ToString()))
                    {
                        // Deletes the install folder and everything in it, recursively. It runs
                        // after Web.config has already been deleted on its own.
                        Directory.Delete(savedState["APPATH"].ToString(), true);
                    }
                }
                catch (Exception managerDel)
                {
                    Program.WriteLog(managerDel.ToString());
                }

                // Called last, after all of this installer's own cleanup, so the base uninstall
                // step runs only once that cleanup is done.
                base.Uninstall(savedState);
            }
            catch (Exception Ex)
            {
                Program.WriteLog(Ex.ToString());
            }
        }

        /// <summary>
        /// Deletes a shortcut file while uninstalling.
        /// </summary>
        /// <param name="fileName"></param>
        private void ShortcutDelete(string fileName)
        {
            try
            {
                // A missing file is skipped silently. Errors such as a locked or protected file
                // are logged and not rethrown.
                if (File.Exists(fileName))
                {
                    File.Delete(fileName);
                }
            }
            catch (Exception Ex)
            {
                Program.WriteLog(Ex.ToString());
            }
        }

        /// <summary>
        /// Deletes the given start menu program folder with all its files.
        /// </summary>
        /// <param name="dirName"></param>
        private void StartupProgramDelete(string dirName)
        {
            try
            {
                // The folder is deleted recursively, with all the shortcuts in it. A missing
                // folder is skipped.
                if (Directory.Exists(dirName))
                {
                    Directory.Delete(dirName, true);
                }
            }
            catch (Exception Ex)
            {
                Program.WriteLog(Ex.ToString());
            }
        }

        /// <summary>
        /// Create a ShortCut for the web manager
        /// </summary>
        /// <param name="destPath"></param>
        /// <param name="targetFile"></param>
        /// <param name="iconPath"></param>
        private void ShortCut(string destPath, string targetFile, string iconPath = null)
        {
            IWshRuntimeLibrary.IWshShortcut shortCut = null;
            IWshRuntimeLibrary.WshShellClass wsh = null;
            try
            {

                // An existing link is left as it is and not rewritten, so a reinstall keeps any
                // link already in place.
                if (!File.Exists(destPath))
                {
                    wsh = new IWshRuntimeLibrary.WshShellClass();
                    shortCut = (IWshRuntimeLibrary.IWshShortcut)wsh.CreateShortcut(destPath);
                    shortCut.TargetPath = targetFile;
                    shortCut.Description = "Melranex Web Manager";

                    // Every call in AddProgramFiles leaves iconPath null, so these links take the
                    // icon of their target executable.
                    if (iconPath != null)
                        shortCut.IconLocation = iconPath;

                    shortCut.Save();
                }
            }
            catch (Exception Ex)
            {
                Program.WriteLog(Ex.ToString());
            }
            finally
            {
                wsh = null;
            }


        }
        /// <summary>
        /// Set registry values during setup
        /// </summary>
        /// <param name="RegName"></param>
        /// <param name="RegVal"></param>
        private void SetRegistryValue(string RegName, string RegVal)
        {
            try
            {
                using (RegistryKey readKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVWeb"))
                {
                    // Checks with a read-only handle first, and opens the key for writing only
                    // when the value is missing. Example: if RemPass already holds "True", calling
                    // with "False" changes nothing. If the key does not exist, the resulting
                    // exception is logged and nothing is written.
                    if (readKey.GetValue(RegName) == null)
                        using (RegistryKey writeKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVWeb", true))
                            writeKey.SetValue(RegName, RegVal);
                }

            }
            catch (Exception Ex)
            {
                Program.WriteLog(Ex.ToString());
            }
        }

        /// <summary>
        /// read write resource file stream while copying file runtime.
        /// </summary>
        /// <param name="readStream"></param>
        /// <param name="writeStream"></param>
        private void ReadWriteStream(Stream readStream, Stream writeStream)
        {
            // Copies in blocks of 4096 bytes until Read returns 0. Example: a 10,000-byte resource
            // is written as 4096, 4096 and 1808 bytes, because only bytesRead bytes are written
            // each time.
            int Length = 4096;
            try
            {
                Byte[] buffer = new Byte[Length];
                int bytesRead = readStream.Read(buffer, 0, Length);
                while (bytesRead > 0)
                {
                    // Neither stream is flushed or closed here. The callers in Install close both
                    // after this returns.
                    writeStream.Write(buffer, 0, bytesRead);
                    bytesRead = readStream.Read(buffer, 0, Length);
                }
            }
            catch (Exception Ex)
            {
                Program.WriteLog(Ex.ToString());
            }
        }

        /// <summary>
        /// Add desktop and start menu shortcuts for the web manager.
        /// </summary>
        public void AddProgramFiles()
        {
            try
            {
                if (blnAllUser)
                {
                    try
                    {
                        IWshRuntimeLibrary.WshShellClass wsh = null;
                        wsh = new IWshRuntimeLibrary.WshShellClass();
                        // Asks the Windows Script Host for the current user's desktop path. An
                        // exception is swallowed, and deskTop then keeps whatever value it had
                        // before.
                        deskTop = wsh.SpecialFolders.Item("Desktop").ToString();

                    }
                    catch (Exception) { }

                    deskTop = deskTop.Substring(0, deskTop.LastIndexOf("\\"));
                    deskTop = deskTop.Substring(0, deskTop.LastIndexOf("\\") + 1) + "All Users\\Desktop";
                    ShortCut(deskTop + "\\Melranex Web Manager.lnk", Program.appPath + "\\dvWebMgr.exe");
                }
                else
                {
                    deskTop = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);
                    ShortCut(deskTop + "\\Melranex Web Manager.lnk", Program.appPath + "\\dvWebMgr.exe");
                }

                //For the start program
                if (blnAllUser)
                {
                    // Uses the common start menu from GetAllUsersMenuFolder. If that call falls
                    // back, this becomes the current user's start menu instead.
                    startProgram = GetAllUsersMenuFolder();
                    startProgram += "\\Programs";

                    // CreateDirectory does nothing when the folder already exists, so running it
                    // again on a reinstall is harmless before ShortCut checks for the link.
                    Directory.CreateDirectory(startProgram + "\\Melranex Web Manager");
                    ShortCut(startProgram + "\\Melranex Web Manager\\Melranex Web Manager.lnk", Program.appPath + "\\dvWebMgr.exe");


                }
                else
                {

                    // The all-users link is named "Melranex Web Manager.lnk" while this one is
                    // "Web Manager.lnk". Uninstall deletes the whole folder, so either name is
                    // removed.
                    Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Programs) + "\\Melranex Web Manager");

                    startProgram = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Programs);
                    ShortCut(startProgram + "\\Melranex Web Manager\\Web Manager.lnk", Program.appPath + "\\dvWebMgr.exe");

                }
            }
            catch (Exception Ex)
            {
                Program.WriteLog(Ex.ToString());
            }
        }

        /// <summary>
        /// Get all user's start menu folder
        /// </summary>
        /// <returns>string</returns>
        private static string GetAllUsersMenuFolder()
        {
            // 260 characters is the buffer size that SHGetFolderPath expects for the path it
            // writes.
            System.Text.StringBuilder path = new System.Text.StringBuilder(260);
            int CSIDL_COMMON_STARTMENU = 0x0016;
            int rs = SHGetFolderPath(IntPtr.Zero, CSIDL_COMMON_STARTMENU,
                                              IntPtr.Zero, 0, path);
            // A zero result means the shared start menu path was written into the buffer. Any
            // other result falls back to the current user's start menu, so the shortcuts then land
            // in a per-user location.
            if (rs == 0)
                return path.ToString();
            else
                return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu);
        }
    }
}
