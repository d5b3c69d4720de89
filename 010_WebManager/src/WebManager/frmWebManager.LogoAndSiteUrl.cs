/*
 * Keeps the site's logo and its public address in step across the form's editors, the logo file
 * under the application folder, the database and Web.config. Apply encodes the picture box image
 * as PNG, replaces images\logo.png, then calls loadLogoImage so the box shows what was written;
 * Cancel just reloads that file, dropping unsaved edits. The address button is a two-state toggle
 * held in its Tag: the first click unlocks the panel, and the second saves to the database first,
 * writing Web.config and relocking the panel only if that succeeds. Each handler logs exceptions
 * through Program.WriteLog instead of letting them reach the user.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using System.Collections;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraEditors.Repository;
using System.Xml.XPath;
using System.Net.NetworkInformation;
using DevExpress.XtraTab;
using DevExpress.XtraSplashScreen;
using System.Security.Principal;
using Microsoft.Win32;
using Microsoft.Web.Administration;

namespace WebManager
{
	public partial class frmWebManager : DevExpress.XtraEditors.XtraForm
	{
        void btnLogoApply_Click(System.Object sender, System.EventArgs e)
        {
            try
            {
                // The image is encoded into memory before the picture box is cleared, so its bytes
                // survive the reset and the delete of the old file.
                MemoryStream stream = new MemoryStream();
                Image img = peLogo.Image;
                img.Save(stream, System.Drawing.Imaging.ImageFormat.Png);
                peLogo.Image = null;
                if (File.Exists(Program.appPath + @"\images\logo.png"))
                {
                    try
                    {
                        // A failed delete is only logged; the write below still goes ahead against
                        // whatever file is there.
                        File.Delete(Program.appPath + @"\images\logo.png");
                    }
                    catch (Exception ex)
                    {
                        Program.WriteLog(ex.ToString());
                    }
                }
                FileStream fs = new FileStream(Program.appPath + @"\images\logo.png", FileMode.OpenOrCreate, FileAccess.ReadWrite);
                System.Byte[] byImg = stream.ToArray();
                fs.Write(byImg, 0, byImg.Length);
                fs.Close();
                // Reloading from disk, rather than keeping the in-memory image, makes the box show
                // exactly what the file now holds.
                loadLogoImage();
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }
        void loadLogoImage()
        {
            try
            {
                // If the file is missing or unreadable, control goes to the catch and the picture
                // box keeps its current image.
                using (FileStream fsLogo = File.OpenRead(Program.appPath + @"\images\logo.png"))
                {
                    MemoryStream fStream = new MemoryStream();
                    fStream.SetLength(fsLogo.Length);
                    // After SetLength the stream's own backing array is filled in place, and its
                    // position stays 0, so FromStream reads from the first byte.
                    fsLogo.Read(fStream.GetBuffer(), 0, (int)fsLogo.Length);
                    using (Image imgLoaded = System.Drawing.Image.FromStream(fStream))
                    {
                        // Copying into a new Bitmap lets imgLoaded and both streams be disposed,
                        // because an image made by Image.FromStream needs its stream open for its
                        // whole life.
                        peLogo.Image = new Bitmap(imgLoaded);
                    }
                    fStream.Close();
                    fsLogo.Close();
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }
        void btnLogoCancel_Click(System.Object sender, System.EventArgs e)
        {
            try
            {
                loadLogoImage();
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }
        private void btnSiteUrlEdit_Click(System.Object sender, System.EventArgs e)
        {
            try
            {
                // "EDIT" unlocks the panel and "SAVE" stores the typed address; any other Tag
                // value does nothing.
                if (btnSiteUrlEdit.Tag == "EDIT")
                {
                    pnlSiteUrl.Enabled = true;
                    btnSiteUrlEdit.Tag = "SAVE";
                    btnSiteUrlEdit.Text = global::WebManager.Properties.Resources.button_editurl_caption_save;
                }
                else if (btnSiteUrlEdit.Tag == "SAVE")
                {
                    // Answering No returns with the panel still unlocked and Tag still "SAVE", so
                    // the user can keep editing.
                    if (XtraMessageBox.Show(Program.Message("A1").ToString(), Properties.Resources.msgHeader, MessageBoxButtons.YesNo) == DialogResult.No)
                    {
                        return;
                    }
                    // portNo is a form field, so it takes the new port here even if the save below
                    // fails.
                    portNo = txtPort.Text.Trim();
                    // An address that Uri cannot parse throws here, before anything is stored, and
                    // lands in the outer catch with the panel left open.
                    Uri uriWebAddress = new Uri(txtSiteURL.Text.Trim());
                    String strUriScheme = uriWebAddress.GetComponents(UriComponents.Scheme, UriFormat.SafeUnescaped);
                    try
                    {
                        // The stored procedure takes parallel lists, the name at each index
                        // matching the value at that index: TAGNAME=WEBHOST, TAGVAL=the address,
                        // TAGPARAM=DBNull.
                        ArrayList alParamName = new ArrayList();
                        ArrayList alParamVal = new ArrayList();
                        alParamName.Clear();
                        alParamVal.Clear();
                        alParamName.Add("TAGNAME");
                        alParamVal.Add("WEBHOST");
                        alParamName.Add("TAGVAL");
                        if (portNo != "80" && strUriScheme == "http")
                        {
                            alParamVal.Add(new UriBuilder(txtSiteURL.Text.Trim()) { Port = Convert.ToInt32(portNo) }.ToString());
                            strWebsiteName = new UriBuilder(txtSiteURL.Text.Trim()) { Port = Convert.ToInt32(portNo) }.ToString();
                        }
                        else if (portNo != "443" && strUriScheme == "https")
                        {
                            alParamVal.Add(new UriBuilder(txtSiteURL.Text.Trim()) { Port = Convert.ToInt32(portNo) }.ToString());
                            strWebsiteName = new UriBuilder(txtSiteURL.Text.Trim()) { Port = Convert.ToInt32(portNo) }.ToString();
                        }
                        else
                        {
                            alParamVal.Add(txtSiteURL.Text.Trim());
                            strWebsiteName = txtSiteURL.Text.Trim();
                        }
                        alParamName.Add("TAGPARAM");
                        alParamVal.Add(DBNull.Value);
                        Program.objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", alParamName, alParamVal);
                    }
                    catch (Exception ex)
                    {
                        Program.WriteLog(ex.ToString());
                        // Nothing was saved: the site keeps the address that Web.config holds.
                        strWebsiteName = Program.getXmlNode("add", "SiteName", Program.appPath + @"\Web.config");
                        return;
                    }
                    // Reached only after the database update succeeded, so Web.config and the
                    // label follow the stored value.
                    Program.setXmlNode("add", "SiteName", strWebsiteName, "configuration/appSettings", "key", "value", Program.appPath + @"\Web.config");
                    lblSite.Text = strWebsiteName;
                    pnlSiteUrl.Enabled = false;
                    btnSiteUrlEdit.Tag = "EDIT";
                    btnSiteUrlEdit.Text = global::WebManager.Properties.Resources.button_editurl_caption_edit;
                }
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }
        void btnRefreshUser_Click(System.Object sender, System.EventArgs e)
        {
            try
            {
                getConnectedUser();
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }
    }
}
