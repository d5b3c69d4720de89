// Stand-in for the document server service's talk with one client connection, in the plain
// ASCII protocol of 018 clsClientSocket and 010 WebManager.Program: every message starts with
// a four-character command; the client sends one request and waits for its one reply.
// Licence questions are always answered as unlicensed: this stand-in never grants a licence.
using System;
using System.Net.Sockets;
using System.Text;
using FirebirdSql.Data.FirebirdClient;

namespace DocumentServer
{
    public class ClientSession
    {
        const string SocketConnect = "CON5";
        const string USER = "USE5";
        const string SEND = "SEN5";
        const string QUIT = "QUI5";
        const string ERRORINSOCKET = "ERR5";
        const string DATABASEINFO = "DBI5";
        const string DOMAINUSERAUTHENTICATION = "DUA5";
        const string DOMAINDETAILS = "DDE5";
        const string WEBCONN = "WCN5";
        const string KEYCOUNT = "UKC5";
        const string WEBEFORM = "WEF5";
        const string EMAILREMINDERJOBS = "ERJ5";
        const string ALLUSERCOUNT = "AUC5";

        readonly Socket socket;
        readonly ServerSettings settings;

        public ClientSession(Socket socket, ServerSettings settings)
        {
            this.socket = socket;
            this.settings = settings;
        }

        public void Run()
        {
            try
            {
                // Handshake: CON5 -> the client answers USE5user -> SEN5 ends the client's DoTalk.
                Send(SocketConnect + Environment.MachineName);
                byte[] buffer = new byte[4096];
                while (true)
                {
                    int length = socket.Receive(buffer);
                    if (length <= 0) break;
                    string reply = Answer(Encoding.ASCII.GetString(buffer, 0, length));
                    if (reply == null) break;
                    Send(reply);
                }
            }
            catch (SocketException)
            {
                // The client went away.
            }
            finally
            {
                socket.Close();
            }
        }

        string Answer(string message)
        {
            string command = message.Length < 4 ? message : message.Substring(0, 4);
            string data = message.Length < 4 ? "" : message.Substring(4);
            switch (command)
            {
                case USER:
                    return SEND;
                case QUIT:
                    return null;
                case DATABASEINFO:
                    // Split on '>' into the registry values DBName, SQLInstanceName, DBpwd, AD.
                    return DATABASEINFO + settings.DBName + ">" + settings.SQLInstanceName + ">" + settings.DBpwd + ">" + settings.AD;
                case DOMAINUSERAUTHENTICATION:
                    return DOMAINUSERAUTHENTICATION + DomainLogin(data);
                case DOMAINDETAILS:
                    return DOMAINDETAILS + settings.ADDomain;
                case WEBCONN:
                    // Enterprise (web) licence: not licensed.
                    return WEBCONN + "False";
                case WEBEFORM:
                    // e-form instances allowed: no.
                    return WEBEFORM + "False,False";
                case EMAILREMINDERJOBS:
                    // e-mail reminder jobs allowed: no.
                    return EMAILREMINDERJOBS + "False,False";
                case KEYCOUNT:
                    // Licence keys: none; the barcode flag after the comma: off.
                    return KEYCOUNT + "0,False";
                case ALLUSERCOUNT:
                    return AllUserCounts();
                default:
                    return ERRORINSOCKET + command;
            }
        }

        // "name>password" -> 1 logged in, 2 unknown user or wrong password, 3 not understood.
        string DomainLogin(string data)
        {
            int separator = data.IndexOf('>');
            if (separator < 0) return "3";
            string password;
            if (settings.DomainUsers.TryGetValue(data.Substring(0, separator), out password) && password == data.Substring(separator + 1))
                return "1";
            return "2";
        }

        // Total users, licensed (always False), named, read-only and external users, then the
        // licence key counts for those three kinds (always 0).
        string AllUserCounts()
        {
            try
            {
                using (var connection = new FbConnection(settings.ConnectionString))
                {
                    connection.Open();
                    int total = Count(connection, "SELECT COUNT(*) FROM USERMASTER WHERE DELFLAG='1'");
                    int named = Count(connection, "SELECT COUNT(*) FROM USERMASTER WHERE DELFLAG='1' AND READONLYUSER=0");
                    int external = Count(connection, "SELECT COUNT(*) FROM EXTERNALUSER WHERE DELFLAG='1'");
                    return ALLUSERCOUNT + string.Join(",", total, "False", named, total - named, external, 0, 0, 0);
                }
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex);
                return ERRORINSOCKET;
            }
        }

        static int Count(FbConnection connection, string sql)
        {
            using (var command = new FbCommand(sql, connection))
                return Convert.ToInt32(command.ExecuteScalar());
        }

        void Send(string message)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(message);
            socket.Send(bytes);
        }
    }
}
