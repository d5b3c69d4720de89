// Stand-in for DevelopDotNet.Compression.ZipArchive: a zip file opened (or made) with a file mode, files added to
// it and its entries extracted, handed on to SharpZipLib.
using System;
using System.IO;
using ICSharpCode.SharpZipLib.Zip;

namespace DevelopDotNet.Compression
{
    public class ZipArchive : IDisposable
    {
        private readonly ZipFile zip;

        public ZipArchive(string path, FileMode mode) : this(path, mode, mode == FileMode.Open ? FileAccess.Read : FileAccess.ReadWrite) { }

        public ZipArchive(string path, FileMode mode, FileAccess access)
        {
            bool exists = File.Exists(path);
            bool create = mode == FileMode.Create || mode == FileMode.CreateNew || mode == FileMode.Truncate || (mode == FileMode.OpenOrCreate && !exists);
            if (mode == FileMode.CreateNew && exists)
                throw new IOException("The file " + path + " already exists.");
            if (create)
            {
                zip = ZipFile.Create(path);
                zip.BeginUpdate();
                zip.CommitUpdate();
            }
            else
                zip = new ZipFile(path);
            if (access != FileAccess.Read)
                zip.BeginUpdate();
        }

        /// <summary>Adds a file: under its own name, or under its full path (without the drive) when keepPath.</summary>
        public void Add(string file, bool keepPath = true)
        {
            string name = keepPath ? file.Substring(Path.GetPathRoot(file).Length) : Path.GetFileName(file);
            zip.Add(file, ZipEntry.CleanName(name));
        }

        /// <summary>Writes every entry below folder, keeping the entries' folders.</summary>
        public void ExtractTo(string folder)
        {
            foreach (ZipEntry entry in zip)
            {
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
            }
        }

        /// <summary>Writes what was added and closes the file.</summary>
        public void Close()
        {
            if (zip.IsUpdating)
                zip.CommitUpdate();
            zip.Close();
        }

        public void Dispose() { Close(); }
    }
}
