// Stand-in for the CD/DVD burner ActiveX's WinForms wrapper AxMCDBXLib.AxMCDBControl: one burner device whose
// "disc" is a folder. The settings (HKCU\Software\Melranex\DVSB\Burner) name the folder ("Folder", default
// the DiscBurner folder under the user's documents) and the medium ("Media": "CD", the default, or "DVD").
// Files and folders given to the control are staged; Burn copies them into the disc folder as a new session
// (session1, session2 ...; a finalized disc takes no more), whose folder the device name gives as the drive the disc
// is read from; VerifyDisc compares the last session with its
// sources; EraseDisc empties the disc. Each of these runs in the background and ends with its event. The
// authorization key and name are accepted and do nothing.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;

namespace AxMCDBXLib
{
    public class AxMCDBControl : Control, System.ComponentModel.ISupportInitialize
    {
        private const int BlockSize = 2048;
        private const long CdBlocks = 359847, DvdBlocks = 2295104;

        // What is staged for the next session: disc path -> source file (null for a folder).
        private readonly SortedDictionary<string, string> staged = new SortedDictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private volatile int state;
        private volatile bool abort;
        private int blocksWritten;
        private int verified;
        private string lastError = "";
        private string lastSession;

        public event _IMCDBControlEvents_OnWriteDoneEventHandler OnWriteDone;
        public event _IMCDBControlEvents_OnVerifyDoneEventHandler OnVerifyDone;
        public event _IMCDBControlEvents_OnEraseDoneEventHandler OnEraseDone;

        /// <summary>The ActiveX's saved state from the form's resources (nothing in it is needed here).</summary>
        public AxHost.State OcxState { get; set; }

        // The designer brackets the control's set-up as it does for any ActiveX host; nothing waits for its end.
        public void BeginInit() { }
        public void EndInit() { }

        public string AuthorizationKey { get; set; }
        public string AuthorizationName { get; set; }
        public bool BurnProof { get; set; }
        public bool FinalizeDisc { get; set; }
        public bool JolietFS { get; set; }

        private static string Setting(string name)
        {
            try
            {
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey(@"Software\Melranex\DVSB\Burner"))
                    return key == null ? null : key.GetValue(name) as string;
            }
            catch (Exception)
            {
                return null;
            }
        }

        private static string Folder
        {
            get
            {
                string folder = Setting("Folder");
                return string.IsNullOrEmpty(folder) ? Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "DiscBurner") : folder;
            }
        }

        private static bool Dvd { get { return string.Equals(Setting("Media"), "DVD", StringComparison.OrdinalIgnoreCase); } }

        // ---- the device ----

        public short DeviceCount { get { return 1; } }

        /// <summary>"index,name" as a drive lists itself: the folder its disc is read from (the last session, which holds
        /// the sessions it imported; the disc folder while blank) as the drive, then the burner.</summary>
        public string DeviceName(short index) { return "0," + (Sessions.LastOrDefault() ?? Folder) + Path.DirectorySeparatorChar + (Dvd ? " Folder DVD burner" : " Folder CD burner"); }

        public void SelectDevice(int index)
        {
            if (index != 0)
                throw new ArgumentOutOfRangeException("index", "There is one burner.");
        }

        public bool DeviceIsBurner { get { return true; } }

        /// <summary>True when the disc folder exists (a disc is in the drive).</summary>
        public bool TestUnitReady() { return Directory.Exists(Folder); }

        /// <summary>0 while idle, 1 while burning, verifying or erasing.</summary>
        public short CtlState() { return (short)state; }

        public string ErrorString() { return lastError; }

        /// <summary>The medium: 1 a CD-R, 8 a DVD-R (above 4 is a DVD).</summary>
        public short DiscIs() { return (short)(Dvd ? 8 : 1); }

        public bool Writable() { return TestUnitReady() && !IsFinalized; }
        public bool Erasable() { return TestUnitReady(); }
        // Speeds in KB/s, as the drive reports them: a CD's 1x is 176.46 KB/s, a DVD's eight times that; the
        // drive writes CDs at up to 48x, DVDs at up to 16x, and takes the whole multiple nearest a speed asked for.
        private double OneX { get { return Dvd ? 8 * 176.46 : 176.46; } }
        private int MaxX { get { return Dvd ? 16 : 48; } }
        private int speedX;
        public short MaxWriteSpeed() { return (short)Math.Round(MaxX * OneX); }
        public short WriteSpeed() { return (short)Math.Round((speedX > 0 ? speedX : MaxX) * OneX); }
        public void SetDeviceSpeed(int readSpeed, int writeSpeed) { speedX = Math.Max(1, Math.Min(MaxX, (int)Math.Round(writeSpeed / OneX))); }

        private string[] Sessions
        {
            get
            {
                return Directory.Exists(Folder) ? Directory.GetDirectories(Folder, "session*").OrderBy(s => s.Length).ThenBy(s => s, StringComparer.Ordinal).ToArray() : new string[0];
            }
        }

        private bool IsFinalized { get { return File.Exists(Path.Combine(Folder, "finalized")); } }

        public short SessionsOnDisc() { return (short)Sessions.Length; }

        public int TotalBlocksOnDisc() { return (int)(Dvd ? DvdBlocks : CdBlocks); }

        public int FreeBlocksOnDisc()
        {
            long used = Sessions.Sum(s => Blocks(Directory.GetFiles(s, "*", SearchOption.AllDirectories)));
            return (int)Math.Max(0, TotalBlocksOnDisc() - used);
        }

        private static long Blocks(IEnumerable<string> files)
        {
            return files.Sum(f => (new FileInfo(f).Length + BlockSize - 1) / BlockSize);
        }

        /// <summary>Makes the last session's files part of the next one (0 on success).</summary>
        public int ImportSession(int session, string discPath)
        {
            string[] sessions = Sessions;
            if (sessions.Length == 0)
                return 1;
            string last = sessions[sessions.Length - 1];
            foreach (string dir in Directory.GetDirectories(last, "*", SearchOption.AllDirectories))
                staged[dir.Substring(last.Length).Replace('/', '\\')] = null;
            foreach (string file in Directory.GetFiles(last, "*", SearchOption.AllDirectories))
                staged[file.Substring(last.Length).Replace('/', '\\')] = file;
            return 0;
        }

        public void EjectMedium() { }
        public void LoadMedium() { }

        // ---- what to burn ----

        private static string Join(string discFolder, string name)
        {
            return (discFolder.TrimEnd('\\') + "\\" + name.Trim('\\')).Replace("\\\\", "\\");
        }

        public void ClearAll() { staged.Clear(); }

        public void CreateDir(string discFolder, string name) { staged[Join(discFolder, name)] = null; }

        public void InsertFile(string discFolder, string source)
        {
            if (!File.Exists(source))
                throw new FileNotFoundException("No such file.", source);
            staged[Join(discFolder, Path.GetFileName(source))] = source;
        }

        /// <summary>The files of a folder matching filter (with its subfolders, empty ones too, when recursive) under discFolder.</summary>
        public void InsertDir(string discFolder, string source, string filter, bool recursive, bool hidden)
        {
            if (!Directory.Exists(source))
                throw new DirectoryNotFoundException(source);
            foreach (string dir in recursive ? Directory.GetDirectories(source, "*", SearchOption.AllDirectories) : new string[0])
                if (hidden || (File.GetAttributes(dir) & FileAttributes.Hidden) == 0)
                    staged[Join(discFolder, dir.Substring(source.TrimEnd('\\', '/').Length).Replace('/', '\\'))] = null;
            foreach (string file in Directory.GetFiles(source, string.IsNullOrEmpty(filter) ? "*" : filter, recursive ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly))
            {
                if (!hidden && (File.GetAttributes(file) & FileAttributes.Hidden) != 0)
                    continue;
                staged[Join(discFolder, file.Substring(source.TrimEnd('\\', '/').Length).Replace('/', '\\'))] = file;
            }
        }

        /// <summary>Checks that something is staged and the disc takes it.</summary>
        public void Prepare()
        {
            if (staged.Count == 0)
                throw new InvalidOperationException("Nothing to burn.");
        }

        public int ImageSize() { return (int)Blocks(staged.Values.Where(v => v != null)); }

        public int BlocksWritten() { return blocksWritten; }

        // ---- burning, verifying, erasing ----

        private void Run(Func<bool> job, Action<bool> done)
        {
            if (state != 0)
                throw new InvalidOperationException("The burner is busy.");
            state = 1;
            abort = false;
            // Its events come on the thread that started the job, also while the control has no window yet.
            SynchronizationContext starter = SynchronizationContext.Current;
            var thread = new Thread(() =>
            {
                bool failed;
                try
                {
                    failed = !job();
                }
                catch (Exception ex)
                {
                    lastError = ex.Message;
                    failed = true;
                }
                state = 0;
                if (IsHandleCreated)
                    BeginInvoke(new Action(() => done(failed)));
                else if (starter != null)
                    starter.Post(_ => done(failed), null);
                else
                    done(failed);
            }) { IsBackground = true };
            thread.Start();
        }

        /// <summary>Starts writing the staged files as a new session; OnWriteDone tells how it ended.</summary>
        public bool Burn()
        {
            if (!Writable() || ImageSize() > FreeBlocksOnDisc())
            {
                lastError = Writable() ? "Not enough space on the disc." : "The disc cannot be written.";
                return false;
            }
            var items = staged.ToList();
            blocksWritten = 0;
            Run(() =>
            {
                string session = Path.Combine(Folder, "session" + (Sessions.Length + 1));
                foreach (KeyValuePair<string, string> item in items)
                {
                    if (abort)
                    {
                        lastError = "Aborted by user.";
                        return false;
                    }
                    string target = Path.Combine(session, item.Key.TrimStart('\\').Replace('\\', Path.DirectorySeparatorChar));
                    if (item.Value == null)
                        Directory.CreateDirectory(target);
                    else
                    {
                        Directory.CreateDirectory(Path.GetDirectoryName(target));
                        File.Copy(item.Value, target, true);
                        blocksWritten += (int)((new FileInfo(target).Length + BlockSize - 1) / BlockSize);
                    }
                }
                if (FinalizeDisc)
                    File.WriteAllText(Path.Combine(Folder, "finalized"), DateTime.Now.ToString("s"));
                lastSession = session;
                lastError = "";
                return true;
            }, failed => { if (OnWriteDone != null) OnWriteDone(this, new _IMCDBControlEvents_OnWriteDoneEvent(failed)); });
            return true;
        }

        /// <summary>Compares the last burned session with the files it was made from; OnVerifyDone tells the result.</summary>
        public void VerifyDisc(bool wholeDisc, bool fast)
        {
            var items = staged.Where(i => i.Value != null).ToList();
            string session = lastSession ?? Sessions.LastOrDefault();
            verified = 0;
            Run(() =>
            {
                if (session == null)
                {
                    lastError = "The disc is empty.";
                    return false;
                }
                foreach (KeyValuePair<string, string> item in items)
                {
                    if (abort)
                    {
                        lastError = "Aborted by user.";
                        return false;
                    }
                    string burned = Path.Combine(session, item.Key.TrimStart('\\').Replace('\\', Path.DirectorySeparatorChar));
                    if (!File.Exists(burned) || !File.ReadAllBytes(burned).SequenceEqual(File.ReadAllBytes(item.Value)))
                    {
                        lastError = "Verify failed: " + item.Key;
                        return false;
                    }
                    verified += (int)((new FileInfo(burned).Length + BlockSize - 1) / BlockSize);
                }
                return true;
            }, failed => { if (OnVerifyDone != null) OnVerifyDone(this, new _IMCDBControlEvents_OnVerifyDoneEvent(failed)); });
        }

        public int VerifyDataSize() { return ImageSize(); }

        /// <summary>Verified share in percent.</summary>
        public int VerifyProgress()
        {
            int size = VerifyDataSize();
            return size == 0 ? 100 : Math.Min(100, verified * 100 / size);
        }

        /// <summary>Empties the disc; OnEraseDone tells how it ended.</summary>
        public void EraseDisc(bool quick)
        {
            Run(() =>
            {
                foreach (string session in Sessions)
                    Directory.Delete(session, true);
                File.Delete(Path.Combine(Folder, "finalized"));
                lastSession = null;
                return true;
            }, failed => { if (OnEraseDone != null) OnEraseDone(this, new _IMCDBControlEvents_OnEraseDoneEvent(failed)); });
        }

        public void AbortOperation() { abort = true; }
    }
}
