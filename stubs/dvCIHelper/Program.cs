// Stand-in for the client's file-monitor helper dvCIHelper.exe (started as: dvCIHelper "START" userId clientProcessId).
// It serves the named pipe "MelranexPipe" and reads the client's lines: "START|sid", "CHECKOUTPATH|folder|session"
// (from then on the folder and its subfolders are watched) and "STOP" (the watching ends; the pipe stays open, as the
// client's listener takes a lost pipe for a failed helper). For every file written or renamed in the watched folder
// it sends "FILEDETAILS|path|0", the path under the folder as the client named it, with "\" between the names, as the
// client wrote it down at the check-out (which program wrote it cannot be told here, so the process id is 0). It
// ends when the client process ends.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.IO.Pipes;
using System.Text;
using System.Threading;

namespace dvCIHelper
{
    public static class Program
    {
        private static readonly object sync = new object();
        private static readonly Dictionary<string, DateTime> lastSent = new Dictionary<string, DateTime>(StringComparer.OrdinalIgnoreCase);
        private static StreamWriter writer;
        private static FileSystemWatcher watcher;
        private static string clientFolder;

        public static int Main(string[] args)
        {
            int clientId;
            if (args.Length >= 3 && int.TryParse(args[2], out clientId))
                new Thread(() => WatchClient(clientId)) { IsBackground = true }.Start();
            while (true)
            {
                using (var pipe = new NamedPipeServerStream("MelranexPipe", PipeDirection.InOut, 1, PipeTransmissionMode.Byte, PipeOptions.Asynchronous))
                {
                    pipe.WaitForConnection();
                    lock (sync)
                        writer = new StreamWriter(pipe, new UTF8Encoding(false)) { AutoFlush = true };
                    var reader = new StreamReader(pipe, Encoding.UTF8);
                    string line;
                    try
                    {
                        while ((line = reader.ReadLine()) != null)
                            Handle(line.TrimStart('\uFEFF'));
                    }
                    catch (IOException)
                    {
                        // The client went away; wait for it to connect again.
                    }
                    lock (sync)
                        writer = null;
                }
            }
        }

        private static void Handle(string line)
        {
            string[] parts = line.Split('|');
            switch (parts[0].ToUpperInvariant())
            {
                case "CHECKOUTPATH":
                    if (parts.Length > 1)
                        Watch(parts[1]);
                    break;
                case "STOP":
                    if (watcher != null)
                        watcher.EnableRaisingEvents = false;
                    break;
            }
        }

        private static void Watch(string folder)
        {
            string watched = folder.Replace('\\', Path.DirectorySeparatorChar);
            if (!Directory.Exists(watched))
                return;
            if (watcher != null)
                watcher.Dispose();
            clientFolder = folder;
            watcher = new FileSystemWatcher(watched) { IncludeSubdirectories = true, NotifyFilter = NotifyFilters.FileName | NotifyFilters.LastWrite | NotifyFilters.Size };
            watcher.Changed += (s, e) => Report(e.FullPath, e.Name);
            watcher.Created += (s, e) => Report(e.FullPath, e.Name);
            watcher.Renamed += (s, e) => Report(e.FullPath, e.Name);
            watcher.EnableRaisingEvents = true;
        }

        /// <summary>Tells the client of a changed file (once per second at most for the same file).</summary>
        private static void Report(string path, string name)
        {
            if (Directory.Exists(path))
                return;
            lock (sync)
            {
                DateTime last;
                if (lastSent.TryGetValue(path, out last) && (DateTime.Now - last).TotalSeconds < 1)
                    return;
                lastSent[path] = DateTime.Now;
                try
                {
                    if (writer != null)
                        writer.WriteLine("FILEDETAILS|" + clientFolder + "\\" + name.Replace(Path.DirectorySeparatorChar, '\\') + "|0");
                }
                catch (IOException)
                {
                }
            }
        }

        private static void WatchClient(int processId)
        {
            try
            {
                // Polled: Mono does not wait for a process that is not its child.
                using (Process client = Process.GetProcessById(processId))
                    while (!client.HasExited)
                        Thread.Sleep(1000);
            }
            catch (ArgumentException)
            {
            }
            Environment.Exit(0);
        }
    }
}
