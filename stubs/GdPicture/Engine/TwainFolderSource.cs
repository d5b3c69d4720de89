// Stand-in for the TWAIN scanner GdPicture drives: a "scanner" whose pages are the image files of a folder.
// The folder and the source's name are settings: HKCU\Software\Melranex\DVSB\Scanner, values "Folder"
// (default: the Scans folder under the user's documents) and "SourceName" (default "Folder scanner").
// Each acquisition hands back the next page (every page of a multi-page TIFF or PDF counts); files are
// taken in name order and are not changed.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using Microsoft.Win32;

namespace GdPictureStandIn
{
    public sealed class TwainFolderSource
    {
        // TWAIN states as the specification numbers them.
        public const int PreSession = 1, ManagerLoaded = 2, ManagerOpen = 3, SourceOpen = 4, SourceEnabled = 5, TransferReady = 6;
        private static readonly string[] Extensions = { ".tif", ".tiff", ".jpg", ".jpeg", ".png", ".bmp", ".gif", ".pdf" };

        private readonly Queue<Bitmap> pending = new Queue<Bitmap>();
        public int State = ManagerLoaded;
        public bool MultiTransfer = true;
        public bool Feeder;
        public int PixelType = 2; // RGB
        public int Resolution = 200;
        public string LogPath;

        public static string Folder
        {
            get
            {
                string folder = Setting("Folder");
                if (string.IsNullOrEmpty(folder))
                    folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Scans");
                return folder;
            }
        }

        public static string SourceName
        {
            get
            {
                string name = Setting("SourceName");
                return string.IsNullOrEmpty(name) ? "Folder scanner" : name;
            }
        }

        private static string Setting(string name)
        {
            try
            {
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey(@"Software\Melranex\DVSB\Scanner"))
                    return key == null ? null : key.GetValue(name) as string;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>Opens the source when the name is empty or is this source's name.</summary>
        public bool Open(string name)
        {
            if (!string.IsNullOrEmpty(name) && !string.Equals(name, SourceName, StringComparison.OrdinalIgnoreCase))
            {
                Log("open refused: no source named " + name);
                return false;
            }
            if (!Directory.Exists(Folder))
            {
                Log("open refused: folder " + Folder + " does not exist");
                return false;
            }
            State = SourceOpen;
            Log("source opened on " + Folder);
            return true;
        }

        /// <summary>The next page, or null when the folder has none left in this session.</summary>
        public Bitmap Acquire()
        {
            if (State < SourceOpen)
                return null;
            if (State < TransferReady)
            {
                pending.Clear();
                foreach (string file in Directory.GetFiles(Folder).Where(f => Extensions.Contains(Path.GetExtension(f).ToLowerInvariant())).OrderBy(f => f, StringComparer.OrdinalIgnoreCase))
                {
                    try
                    {
                        GdImage image = ImageStore.Load(file);
                        foreach (Bitmap page in image.Pages)
                            pending.Enqueue(page);
                    }
                    catch (Exception ex)
                    {
                        Log("skipped " + file + ": " + ex.Message);
                    }
                    if (!MultiTransfer && pending.Count > 0)
                        break;
                }
            }
            if (pending.Count == 0)
            {
                State = SourceOpen;
                return null;
            }
            Bitmap next = Convert(pending.Dequeue());
            State = pending.Count > 0 && MultiTransfer ? TransferReady : SourceOpen;
            if (State == SourceOpen)
                pending.Clear();
            Log("page acquired");
            return next;
        }

        /// <summary>The page in the pixel type asked for: 0 black and white, 1 grey, else colour.</summary>
        private Bitmap Convert(Bitmap page)
        {
            if (PixelType == 0)
                return ImageOps.Threshold(page, 128);
            if (PixelType == 1)
                return ImageOps.Gray(page);
            return page;
        }

        public void Close()
        {
            pending.Clear();
            State = ManagerOpen;
            Log("source closed");
        }

        public void Log(string text)
        {
            if (LogPath == null)
                return;
            try { File.AppendAllText(LogPath, DateTime.Now.ToString("s") + " " + text + Environment.NewLine); }
            catch (Exception) { }
        }
    }
}
