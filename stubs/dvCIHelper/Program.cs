// Stand-in for the client's file-monitor helper dvCIHelper.exe (started as: dvCIHelper "START" userId clientProcessId).
// It serves the named pipe "MelranexPipe" and reads the client's lines: "START|sid", "CHECKOUTPATH|folder|session"
// (from then on the folder and its subfolders are watched) and "STOP" (the helper ends). For every file written
// or renamed in the watched folder it sends "FILEDETAILS|path|0" (which program wrote it cannot be told here, so
// the process id is 0). It also ends when the client process ends.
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
        private static volatile bool stop;

        public static int Main(string[] args)
        {
            int clientId;
            if (args.Length >= 3 && int.TryParse(args[2], out clientId))
                new Thread(() => WatchClient(clientId)) { IsBackground = true }.Start();
            while (!stop)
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
                        while (!stop && (line = reader.ReadLine()) != null)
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
            return 0;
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
                    stop = true;
                    break;
            }
        }

        private static void Watch(string folder)
        {
            folder = folder.Replace('\\', Path.DirectorySeparatorChar);
            if (!Directory.Exists(folder))
                return;
            if (watcher != null)
                watcher.Dispose();
            watcher = new FileSystemWatcher(folder) { IncludeSubdirectories = true, NotifyFilter = NotifyFilters.FileName | NotifyFilters.LastWrite | NotifyFilters.Size };
            watcher.Changed += (s, e) => Report(e.FullPath);
            watcher.Created += (s, e) => Report(e.FullPath);
            watcher.Renamed += (s, e) => Report(e.FullPath);
            watcher.EnableRaisingEvents = true;
        }

        /// <summary>Tells the client of a changed file (once per second at most for the same file).</summary>
        private static void Report(string path)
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
                        writer.WriteLine("FILEDETAILS|" + path + "|0");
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
