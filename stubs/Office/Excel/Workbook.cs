// Stand-in for Microsoft.Office.Interop.Excel.Workbook: a workbook that is a real file on disk. SaveAs writes the
// file's content to the new path (creating its folder as Office does not; callers make it) and the
// workbook then stands there; Close asks the application's handlers first.
using System;
using System.IO;

namespace Microsoft.Office.Interop.Excel
{
    public class Workbook
    {
        private readonly Application application;

        internal Workbook(Application application, string fullName)
        {
            this.application = application;
            FullName = fullName;
            Window = new Window(this);
            Window.Caption = Name;
        }

        /// <summary>The full path of the file, or just the name of one never saved.</summary>
        public string FullName { get; private set; }
        public string Name => Microsoft.Office.Core.HostPath.Name(FullName);
        /// <summary>The folder of the file; "" for one never saved.</summary>
        public string Path => Microsoft.Office.Core.HostPath.Folder(FullName);
        /// <summary>False while there are changes not written to the file.</summary>
        public bool Saved { get; set; } = true;
        public Window Window { get; }
        public Application Application => application;

        /// <summary>Writes the workbook to FileName, which it then is.</summary>
        public void SaveAs(object FileName = null, object FileFormat = null, object Password = null, object WriteResPassword = null,
            object ReadOnlyRecommended = null, object CreateBackup = null, object AccessMode = null, object ConflictResolution = null,
            object AddToRecentFiles = null, object TextCodepage = null, object TextVisualLayout = null, object Local = null)
        {
            string target = Microsoft.Office.Core.HostPath.Full(Convert.ToString(FileName));
            if (File.Exists(target) && !application.DisplayAlerts && !string.Equals(target, FullName, StringComparison.Ordinal))
                File.Delete(target);
            if (File.Exists(target) && !string.Equals(target, FullName, StringComparison.Ordinal))
                throw new IOException("A file named '" + target + "' already exists in this location.");
            if (Path != "") File.Copy(FullName, target, true);
            else File.WriteAllBytes(target, new byte[0]);
            FullName = target;
            Window.Caption = Name;
            Saved = true;
        }

        public void SaveAs2(object FileName = null, object FileFormat = null) => SaveAs(FileName, FileFormat);

        /// <summary>Makes the workbook the active one (its window activation is raised only when it was not).</summary>
        public void Activate() { if (application.Workbooks.Active != this) application.Workbooks.Activate(this); }

        public void Save()
        {
            if (Path == "") throw new IOException("The workbook has never been saved.");
            Saved = true;
        }

        /// <summary>Closes the workbook, saving it first when SaveChanges is true; a handler may cancel.</summary>
        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null)
        {
            if (!application.Workbooks.Close(this)) return;
            if (SaveChanges is bool save && save && !Saved && Path != "") Saved = true;
        }
    }
}
