// Stand-in for the document server service's listener: accepts the clients' TCP connections
// on 127.0.0.1 only (port 3831 unless the settings say otherwise) and talks to each one on a
// thread of its own.
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace DocumentServer
{
    public class DocumentServer
    {
        readonly ServerSettings settings;
        TcpListener listener;

        public DocumentServer(ServerSettings settings)
        {
            this.settings = settings;
        }

        // Starts listening and returns the port in use (a free one when the settings say 0).
        public int Start()
        {
            listener = new TcpListener(IPAddress.Loopback, settings.Port);
            listener.Start();
            var accepting = new Thread(Accept);
            accepting.IsBackground = true;
            accepting.Start();
            return ((IPEndPoint)listener.LocalEndpoint).Port;
        }

        public void Stop()
        {
            listener.Stop();
        }

        void Accept()
        {
            try
            {
                while (true)
                {
                    Socket client = listener.AcceptSocket();
                    var talking = new Thread(new ClientSession(client, settings).Run);
                    talking.IsBackground = true;
                    talking.Start();
                }
            }
            catch (SocketException)
            {
                // Stop() closed the listener.
            }
        }
    }
}
