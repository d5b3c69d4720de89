// Stand-in for the document server service's start: reads its settings file (the first
// argument, else DocumentServer.ini beside the program) and serves until it is ended.
using System;
using System.IO;
using System.Threading;

namespace DocumentServer
{
    static class Program
    {
        static void Main(string[] args)
        {
            string path = args.Length > 0 ? args[0] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DocumentServer.ini");
            var server = new DocumentServer(ServerSettings.Load(path));
            int port = server.Start();
            Console.WriteLine("Document server stand-in listening on the loopback address, port " + port);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
