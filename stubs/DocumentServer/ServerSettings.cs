// Stand-in for the settings the document server service keeps for itself (the real one reads
// them from its registry key HKLM\Software\Melranex\DVSB\Server): its port, the database the
// clients are sent to, and the domain accounts it logs in. Read from a key=value file.
using System;
using System.Collections.Generic;
using System.IO;
using FirebirdSql.Data.FirebirdClient;

namespace DocumentServer
{
    public class ServerSettings
    {
        public int Port = 3831;
        // Sent to the clients in DBI5 and used by the stand-in to count USERMASTER rows.
        public string DBName = "";
        public string SQLInstanceName = "";
        // The stand-in's own login to that database; not sent.
        public string DBUser = "";
        public string DBPassword = "";
        // Sent as they are stored: DBpwd is the password in the encrypted form the clients
        // decrypt; AD tells whether domain logins are in use.
        public string DBpwd = "";
        public string AD = "False";
        public string ADDomain = "";
        // Domain accounts: user name -> password in the form the clients send it in DUA5.
        public Dictionary<string, string> DomainUsers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public static ServerSettings Load(string path)
        {
            var settings = new ServerSettings();
            foreach (string raw in File.ReadAllLines(path))
            {
                string line = raw.Trim();
                int eq = line.IndexOf('=');
                if (line.Length == 0 || line.StartsWith("#") || eq < 0) continue;
                string key = line.Substring(0, eq).Trim();
                string value = line.Substring(eq + 1).Trim();
                if (key.StartsWith("DomainUser.", StringComparison.OrdinalIgnoreCase))
                {
                    settings.DomainUsers[key.Substring("DomainUser.".Length)] = value;
                    continue;
                }
                switch (key)
                {
                    case "Port": settings.Port = int.Parse(value); break;
                    case "DBName": settings.DBName = value; break;
                    case "SQLInstanceName": settings.SQLInstanceName = value; break;
                    case "DBUser": settings.DBUser = value; break;
                    case "DBPassword": settings.DBPassword = value; break;
                    case "DBpwd": settings.DBpwd = value; break;
                    case "AD": settings.AD = value; break;
                    case "ADDomain": settings.ADDomain = value; break;
                    default: throw new InvalidDataException(path + ": unknown setting " + key);
                }
            }
            return settings;
        }

        public string ConnectionString
        {
            get
            {
                var builder = new FbConnectionStringBuilder();
                builder.DataSource = SQLInstanceName;
                builder.Database = DBName;
                builder.UserID = DBUser;
                builder.Password = DBPassword;
                return builder.ToString();
            }
        }
    }
}
