// Stand-in for Chilkat's Chilkat.Zip: a zip file opened and extracted (with its password when encrypted, ZipCrypto
// or AES), handed on to SharpZipLib; what went wrong is in LastErrorText. The unlock code is accepted and does nothing.
using System;
using System.IO;
using ICSharpCode.SharpZipLib.Zip;

namespace Chilkat
{
    public class Zip
    {
        private string path;

        public string DecryptPassword { get; set; }
        public string LastErrorText { get; private set; } = "";

        public bool UnlockComponent(string code) { return true; }

        public bool OpenZip(string zipPath)
        {
            try
            {
                using (var zip = new ZipFile(zipPath))
                    if (!zip.TestArchive(false))
                        throw new InvalidDataException("The zip file is damaged.");
                path = zipPath;
                LastErrorText = "";
                return true;
            }
            catch (Exception ex)
            {
                LastErrorText = "OpenZip: " + ex.Message;
                return false;
            }
        }

        /// <summary>Extracts every entry below folder: the number of files written, -1 on failure.</summary>
        public long UnzipInto(string folder)
        {
            if (path == null)
            {
                LastErrorText = "UnzipInto: no zip file is open.";
                return -1;
            }
            try
            {
                long count = 0;
                using (var zip = new ZipFile(path))
                {
                    zip.Password = string.IsNullOrEmpty(DecryptPassword) ? null : DecryptPassword;
                    foreach (ZipEntry entry in zip)
                    {
                        // Each entry keeps the folder path stored in the zip, and folders are
                        // recreated below the target, unlike Chilkat's UnzipInto, which ignores
                        // stored paths and writes every file straight into the one folder.
                        string target = Path.Combine(folder, entry.Name.Replace('/', Path.DirectorySeparatorChar));
                        if (!Path.GetFullPath(target).StartsWith(Path.GetFullPath(folder), StringComparison.Ordinal))
                            throw new IOException("The entry " + entry.Name + " points outside the folder.");
                        if (entry.IsDirectory)
                        {
                            Directory.CreateDirectory(target);
                            continue;
                        }
                        Directory.CreateDirectory(Path.GetDirectoryName(target));
                        using (Stream input = zip.GetInputStream(entry))
                        using (FileStream output = File.Create(target))
                            input.CopyTo(output);
                        count++;
                    }
                }
                LastErrorText = "";
                return count;
            }
            catch (Exception ex)
            {
                LastErrorText = "UnzipInto: " + ex.Message;
                return -1;
            }
        }
    }
}
