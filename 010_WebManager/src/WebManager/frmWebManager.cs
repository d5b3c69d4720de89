/*
 * Holds the form's shared state: a registry key path, the website's name, location and port as
 * strings that start empty, and a remember-login flag that starts false.
 */
using System;
using System.IO.Ports;
using System.Windows.Forms;
using System.Resources;

using Microsoft.Web.Administration;
using DevExpress.XtraEditors;
using DevExpress.XtraSplashScreen;
using DevExpress.Data;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.DXErrorProvider;

using dvBase= BaseInstaller.clsInstallBase;

namespace WebManager
{
    public partial class frmWebManager : DevExpress.XtraEditors.XtraForm
    {
        #region Variable declaration

        string installedByUs = "HKEY_LOCAL_MACHINE\\SOFTWARE\\DalreNex\\Installation";
        string strWebsiteName = "";
        string strLocation = "";
        String portNo = "";
        bool blnRememberMe = false;
        /// <summary>
        /// This is null when the form is constructed, so code must create the IIS ServerManager
        /// before using it.
        /// </summary>
        ServerManager mgr = null;

        #endregion
    }
}
