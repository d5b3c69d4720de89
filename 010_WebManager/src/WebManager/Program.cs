/*
 * Starts the Windows Forms manager. It loads the icon and localized resources, finds the
 * executable's folder and reads the Web.config beside it, and may switch to the Turkish culture.
 * It then runs the installer form when the config lacks the server key; otherwise it builds the
 * database object, runs login and opens the main form. Static fields hold the shared state: config
 * values, the database object, the resource manager, the current user, and one client socket with
 * a success flag. Socket requests are plain ASCII messages whose first four characters are a
 * command code and whose remainder is the payload; InitilizeConn opens and greets, one request and
 * reply follow, and SocketClose sends a quit message and closes. Other helpers read and write
 * config entries, encrypt and decrypt strings, record audit events, create shortcuts and append to
 * a log file.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Threading;
using System.Resources;
using Microsoft.Win32;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Xml;
using System.Security.Cryptography;
using System.IO;
using System.Collections;
using DBOperation;
using System.Globalization;
using System.Reflection;
using Microsoft.VisualBasic;
using IWshRuntimeLibrary;

namespace WebManager
{
    static class Program
    {
        //Possible socket Messages
        public const  string SocketConnect = "CON5";
        /// <summary>
        /// Each message code here is exactly four characters, the length ParseMessage cuts from the
        /// front of every reply, so a reply's payload always starts at index 4.
        /// </summary>
        public const  string USER = "USE5";       
        public const  string SEND = "SEN5";
        public const  string RECEIVE = "REC5";
        public const  string QUIT = "QUI5";
        public const  string DATABASEINFO = "DBI5";
        public const string ERRORINSOCKET = "ERR5";
        public const string appPoolName = "MelranexAppPool";
        public const string WEBCONN = "WCN5";
        public const string DOMAINUSERAUTHENTICATION = "DUA5";
        public const string version = "6.0";
       
        /// <summary>
        /// InitilizeConn sets this; Enterprise_Validate and DOMAINUSER_AUTHENTICATION only talk to
        /// the server when it is Connect.
        /// </summary>
        public enum ConnMode { Connect = 1, Disconnect = 2 , Logoff = 3 }; 
        public static ConnMode strConnectMode;
        /// <summary>
        /// Shared flag read by SendMessage, which sends nothing while it is false. Most socket
        /// helpers set it true on entry and false when they catch an exception, so one failure
        /// turns later sends into no-ops until a helper sets it again.
        /// </summary>
        static bool blnSocketSuccess = false;
        /// <summary>
        /// The single connection shared by every socket helper; InitilizeConn replaces it and
        /// SocketClose closes it, so two exchanges running at once would read and write the same
        /// socket.
        /// </summary>
        static Socket clientSocket;
       
        public static string WebSiteName;
        public static string appPath;
        public static string dbName;
        public static string SQLinstaceName;
        public static string DBpwd;
        public static string AD;
        public static string ConnectionString;
        public static System.Drawing.Icon newImage;
        /// <summary>
        /// Created in Main only when the install check passes; login and AddEvent depend on it.
        /// </summary>
        public static DBOperation.clsSQLDBOperation objDB;
        public static ResourceManager LocRM;
        public static string strUserName;
        /// <summary>
        /// Set by login from the registry when credentials are remembered; AddEvent records it as
        /// the USERID parameter.
        /// </summary>
        public static string strUserId;
        public static string strUserIdpublic;

        /// <summary>
        /// Startup Form of the Application.
        /// </summary>

        [STAThread]
        static void Main()
        {
            // An exception that escapes any startup step is only written to the log, after which
            // Main returns and the program ends without showing anything.
            try
            {
                                               
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                Assembly MyAssembly = Assembly.GetExecutingAssembly();                            
                // The icon is read from the embedded resource AppIcon.ico in Program's namespace
                // and kept for LoadApplicationIcon to share across forms.
                newImage = new System.Drawing.Icon(MyAssembly.GetManifestResourceStream(typeof(Program), "AppIcon.ico"));
                                              
                // ResourceManager picks the satellite culture at each lookup, so setting the
                // Turkish UI culture after this line still changes what Message returns.
                LocRM = new ResourceManager("WebManager.messages", typeof(Program).Assembly);  
                          
                // Must run before any config read, because every Web.config path below is built
                // from appPath.
                Applocation();                 
                
                //Get Privero Web SiteName
                WebSiteName = getWebsiteName();
                               
                //To Support Turkish Culture
                string language = getXmlNode("add", "LNCulture", appPath + "\\Web.config");
                
                // getXmlNode returns an empty string, not null, when the key is missing or the
                // file fails to load, so in practice the equality test below makes the decision.
                if ((language != null))
                {
                    string tr = "tr-TR";                    
                    if (language == tr)
                    {
                        // The false argument means user overrides from regional settings are not
                        // applied, so stock tr-TR formatting, comparison and casing rules take
                        // effect on this thread.
                        Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo(tr, false);
                        Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(tr, false);
                    }                    
                }
                
                //Installation Check
                if (!KeyExists("DocsServer","key", "configuration/appSettings"))
                {
                    // An appSettings entry whose key attribute is DocsServer marks a completed
                    // installation; without it the installer form runs and the login path is
                    // skipped.
                    Application.DoEvents();
                    Application.Run(new frmInstaller());
                    
                }
                else
                {
                    // Only this branch builds objDB, so it stays null while the installer form
                    // runs.
                    ConnectionString = getXmlNode("add", "ConnStr", appPath + "\\Web.config");
                    objDB = new DBOperation.clsSQLDBOperation(ConnectionString);

                    // The main form opens only when login returns true; a cancelled or failed
                    // login ends the program.
                    if (login())
                    {
                        Application.Run(new frmWebManager());
                    }
                }
           
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }               
        }


        /// <summary>
        /// To Initialize TCP connection to Server   Supports 1. Cleint Connection via Privero Web API's.   2. For Important events generated (like access denied ) are send to server
        /// </summary>
        /// <param name="strServerName"></param>

        public static void InitilizeConn(string strServerName)
        {
            try
            {
                // Set true first so that SendMessage does not refuse the reply DoTalk sends to the
                // server's greeting.
                blnSocketSuccess = true;
                clientSocket = new Socket(AddressFamily.InterNetwork, SocketType.Stream,ProtocolType.Tcp);                
                // The first resolved address is used, and the server is expected on the fixed TCP
                // port 3831.
                IPAddress serverIPAddress = Dns.Resolve(strServerName).AddressList[0];
                IPEndPoint ServerEndPoint = new IPEndPoint(serverIPAddress, 3831);
                clientSocket.Connect(ServerEndPoint);
                if (clientSocket.Connected == true)
                {
                    // DoTalk handles the greeting exchange and returns only when ParseCommand ends
                    // it; no receive timeout is set, so a server that never sends keeps this call
                    // blocked.
                    DoTalk();
                    strConnectMode = ConnMode.Connect;
                }
                else
                {
                    strConnectMode = ConnMode.Disconnect;
                }      
            }
            catch (Exception ex)
            {
                // Any failure, including name resolution or a refused connection, leaves the mode
                // Disconnect and the flag false so later sends are skipped.
                strConnectMode = ConnMode.Disconnect;
                blnSocketSuccess = false;
                if (clientSocket != null)
                {
                    clientSocket.Close();
                }
            }                
        }

        /// <summary>
        /// Load the Application Icon for the Form.
        /// </summary>
        /// <param name="frm"></param>

        public static void LoadApplicationIcon(Form frm)
        {
            try
            {
                // Every form gets the same Icon object that Main loaded once.
                frm.Icon = newImage;                               
            }
            catch (Exception exp)
            {
                WriteLog(exp.ToString());
            }        
        }
        

       /// <summary>
        /// This method is used to ensure that the services asking XML API Status works only with registered Server and its respective clients.
       /// </summary>
       /// <param name="serverName"></param>
       /// <returns></returns>

        public static bool Enterprise_Validate(string serverName)
        {
            // Without a prior successful InitilizeConn this returns false without touching the
            // socket.
            if (strConnectMode == ConnMode.Connect)
            {
                try
                {
                    // Sends the bare WCN5 code and waits for a single reply of up to 513 bytes.
                    Program.SendMessage(clientSocket, WEBCONN);
                    byte[] buffer = new byte[513];
                    string serverReply = null;
                    int countRead = 0;
                    try
                    {
                        countRead = clientSocket.Receive(buffer, buffer.Length, SocketFlags.None);
                        serverReply = System.Text.Encoding.ASCII.GetString(buffer);
                        serverReply = serverReply.Trim();
                        // A reply with another code, an empty read or any exception all give
                        // false.
                        if (countRead > 0)
                        {
                            string strMsg = ParseMessage(serverReply);
                            if (strMsg == WEBCONN)
                            {                              
                                // Expected reply is WCN5 followed by a boolean, e.g. "WCN5True"
                                // gives Substring(4) "True" and returns true; a payload bool.Parse
                                // rejects throws into the catch and gives false.
                                return (bool.Parse(serverReply.Substring(4)));
                            }
                            else
                            {
                                return false;
                            }
                        }
                        else
                        {
                            return false;
                        }
                    }
                    catch (Exception exp)
                    {
                       return false;
                    }

                }
                catch (Exception exp)
                {
                   return false;
                }           
             }
             else
             

                {
                 return false;
                }

        }





        /// <summary>
        /// Takesss care of the communication between Web server.
        /// </summary>

        public static void DoTalk()
        {
                bool Talk = true;
                // Reads one message per pass and lets ParseCommand decide whether to keep
                // listening.
                while (Talk == true)
                {
                    string strMess = null;
                    // A fresh zeroed buffer each pass keeps bytes from an earlier, longer message
                    // out of this one.
                    byte[] buffer = new byte[513];
                    try
                    {
                        blnSocketSuccess = true;
                        int countRead = clientSocket.Receive(buffer, buffer.Length,SocketFlags.None);                       
                        string serverReply = Encoding.ASCII.GetString(buffer);
                        if (countRead > 0)
                        {
                            strMess = ParseMessage(serverReply);
                        }
                        // When nothing was read, strMess stays null, which ParseCommand treats as
                        // an unknown code, ending the loop.
                        Talk = ParseCommand(strMess, serverReply);
                    }
                    catch (Exception ex)
                    {
                        // A socket error ends the loop and clears the flag, so SendMessage skips
                        // later sends.
                        Talk = false;
                        blnSocketSuccess = false;
                    }
                }
        }

       /// <summary>
       /// Parse's the Message sent by Server 
       /// </summary>
       /// <param name="serverReply"></param>
       /// <returns></returns>

        public static string ParseMessage(string serverReply)
        {
            string str = null;

            try
            {
                blnSocketSuccess = true;
                // The code is the first four characters, e.g. "DBI5a>b" gives "DBI5"; a shorter
                // string throws, and the catch returns null and clears the flag.
                str = serverReply.Substring(0, 4);
                return (str);
            }
            catch (Exception ex)
            {
                blnSocketSuccess = false;
                return str;
            }
        }

        /// <summary>
        /// Parse the Commands Sent by Server
        /// </summary>
        /// <param name="ServerCommand"></param>
        /// <param name="servermessage"></param>
        /// <returns></returns>
        public static bool ParseCommand(string ServerCommand, string servermessage)
        {
            string enpSoft;
            try
            {
                blnSocketSuccess = true;
                // On the CON5 greeting the client answers USE5user and keeps listening; REC5 also
                // continues, while SEN5 and any other code, including null, end the exchange.
                if (ServerCommand == SocketConnect)
                {
                    enpSoft = servermessage.Substring(4);
                    enpSoft.Trim();
                    Program.SendMessage(clientSocket, USER + "user");
                    return true;
                }
                else if (ServerCommand == SEND)
                {
                    return false;
                }
                else if (ServerCommand == RECEIVE)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                blnSocketSuccess = false;
                return false;
            }
        }

       /// <summary>
        /// Sends the Message to Server
       /// </summary>
       /// <param name="sendsock"></param>
       /// <param name="message"></param>
        public static void SendMessage(Socket sendsock, string message)
        {
            try
            {
                // Sends are dropped silently while the shared flag is false, so a failure in an
                // earlier step makes this a no-op with no error reported.
                if (blnSocketSuccess == false)
                { 
                    return;
                }
                else
                {
                    blnSocketSuccess = true;                   
                    // Messages go out as raw ASCII with no length prefix or terminator; characters
                    // outside ASCII become '?'.
                    byte[] sendtobyte = System.Text.Encoding.ASCII.GetBytes(message);
                    sendsock.Send(sendtobyte, sendtobyte.Length,SocketFlags.None);               
                }
            }
            catch (Exception ex)
            {
                blnSocketSuccess = false;
            }
        }

        /// <summary>
       ///  Requests the Database and Server info from SYS of MELRANEX Server
        /// </summary>
        /// <param name="dbInfo"></param>
        /// <returns></returns>

        public static bool DATABASEINFORMATION(ref string[] dbInfo)
        {
            bool blnRetVal;
            // Sends DBI5 and reads one reply of up to 4097 bytes; unlike the other readers it
            // decodes only the countRead bytes actually received.
            SendMessage(clientSocket, DATABASEINFO);
            byte[] buffer = new byte[4097];
            string serverReply = null;
            int countRead = 0;           
            try
            {
                countRead = clientSocket.Receive(buffer, buffer.Length, SocketFlags.None);
                serverReply = System.Text.Encoding.ASCII.GetString(buffer, 0, countRead);
                serverReply = serverReply.Trim();
                if (countRead > 0)
                {
                    string strMsg = ParseMessage(serverReply);
                    if (strMsg == DATABASEINFO)
                    {
                        // The payload after the code is split on '>', e.g. "DBI5srv>db>x" gives
                        // {"srv", "db", "x"}; on every failure path dbInfo is left as the caller
                        // passed it.
                        dbInfo = serverReply.Substring(4).Split('>');
                        blnRetVal = true;
                    }
                    else if (strMsg == ERRORINSOCKET)
                    {
                        blnRetVal = false;
                    }
                    else
                    {
                        blnRetVal = false;
                    }  
                    
                }
                else
                {
                    blnRetVal = false;
                }
            }
            catch (Exception ex)
            {
                blnRetVal = false;
            }
            finally
            {
                // The finally closes the connection whatever happened, so another request needs a
                // new InitilizeConn first.
                SocketClose();
            }

            return blnRetVal;
        }


        /// <summary>
        /// Closes the Socket
        /// </summary>

        public static void SocketClose()
        {
            try
            {
                // Set true first so the QUI5 Quit farewell is sent even after an earlier failure
                // had cleared the flag.
                blnSocketSuccess = true;
                if (clientSocket != null)
                {
                    SendMessage(clientSocket, QUIT + " Quit");
                    clientSocket.Close();
                }
            }
            catch (Exception ex)
            {
                blnSocketSuccess = false;
                WriteLog(ex.ToString());            
            }
        }


        /// <summary>
        /// This method is used to decrypt the Password.
        /// </summary>
        /// <param name="cipherText"></param>
        /// <param name="passPhrase"></param>
        /// <param name="saltValue"></param>
        /// <param name="hashAlgorithm"></param>
        /// <param name="passwordIterations"></param>
        /// <param name="initVector"></param>
        /// <param name="keySize"></param>
        /// <returns></returns>

        public static string Decrypt(string cipherText,
                                       string passPhrase,
                                       string saltValue,
                                       string hashAlgorithm,
                                       int passwordIterations,
                                       string initVector,
                                       int keySize)
        {
            // Returns null when any step fails, such as bad Base64 or a wrong key; the exception
            // is only logged.
            string functionReturnValue = null;
            try
            {
                byte[] initVectorBytes = null;
                initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector);
                byte[] saltValueBytes = null;
                saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue);
                byte[] cipherTextBytes = null;
                cipherTextBytes = System.Convert.FromBase64String(cipherText);
                PasswordDeriveBytes password = null;
                // The key is derived from the pass phrase and ASCII salt; keySize is in bits, e.g.
                // 256 gives a 32-byte key. Every parameter must match what Encrypt used.
                password = new PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations);
                byte[] keyBytes = null;
                keyBytes = password.GetBytes(keySize / 8);
                RijndaelManaged symmetricKey = null;
                symmetricKey = new RijndaelManaged();
                // RijndaelManaged defaults to a 128-bit block with PKCS7 padding, so the IV string
                // must encode to 16 ASCII bytes or CreateDecryptor throws.
                symmetricKey.Mode = CipherMode.CBC;
                ICryptoTransform currdecryptor = null;
                currdecryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes);
                MemoryStream memoryStream = null;
                memoryStream = new MemoryStream(cipherTextBytes);
                CryptoStream currcryptoStream = null;
                currcryptoStream = new CryptoStream(memoryStream, currdecryptor, CryptoStreamMode.Read);
                byte[] plainTextBytes = null;
                // The buffer is sized from the Base64 text, which is longer than the plain text it
                // decodes to.
                plainTextBytes = System.Text.Encoding.UTF8.GetBytes(cipherText);
                int DecryptedCount = 0;
                DecryptedCount = currcryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length);
                memoryStream.Close();
                currcryptoStream.Close();
                // Only the DecryptedCount bytes read are turned back into text, as UTF-8 to match
                // Encrypt.
                functionReturnValue = System.Text.Encoding.UTF8.GetString(plainTextBytes, 0, DecryptedCount);
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
            return functionReturnValue;
        }



        /// <summary>
        /// Encryption module for Password
        /// </summary>
        /// <param name="plainText"></param>
        /// <param name="passPhrase"></param>
        /// <param name="saltValue"></param>
        /// <param name="hashAlgorithm"></param>
        /// <param name="passwordIterations"></param>
        /// <param name="initVector"></param>
        /// <param name="keySize"></param>
        /// <returns></returns>

        public static string Encrypt(string plainText,
                                       string passPhrase,
                                       string saltValue,
                                       string hashAlgorithm,
                                       int passwordIterations,
                                       string initVector,
                                       int keySize)
        {
           string functionReturnValue = default(string);
            try
            {
                byte[] initVectorBytes = default(byte[]);
                initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector);
                byte[] saltValueBytes = default(byte[]);
                saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue);
                byte[] plainTextBytes = default(byte[]);
                // Plain text is UTF-8 encoded; the Base64 result round-trips through Decrypt given
                // identical parameters.
                plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText);
                PasswordDeriveBytes password = default(PasswordDeriveBytes);
                password = new PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations);
                byte[] keyBytes = default(byte[]);
                keyBytes = password.GetBytes(keySize / 8);
                RijndaelManaged symmetricKey = default(RijndaelManaged);
                symmetricKey = new RijndaelManaged();
                symmetricKey.Mode = CipherMode.CBC;
                ICryptoTransform encryptor = default(ICryptoTransform);
                encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes);
                MemoryStream memoryStream = default(MemoryStream);
                memoryStream = new MemoryStream();
                CryptoStream cryptoStream = default(CryptoStream);
                cryptoStream = new CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write);
                cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length);
                // Writes the padded last block; without it the ToArray below would lack the final
                // block.
                cryptoStream.FlushFinalBlock();
                byte[] cipherTextBytes = default(byte[]);
                cipherTextBytes = memoryStream.ToArray();
                memoryStream.Close();
                cryptoStream.Close();
                // On failure, such as an IV of the wrong length, the exception is logged and null
                // is returned.
                functionReturnValue = Convert.ToBase64String(cipherTextBytes);
            }
            catch (Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
            return functionReturnValue;
        }


        /// <summary>
        /// Takes care of Logging for WEB Manager Exceptions
        /// </summary>
        /// <param name="action"></param>

        public static void WriteLog(string action)
        {
            StreamWriter log = null;
            try
            {
                // The log lives in a Log folder under the startup path, created on first use. Each
                // entry is a blank line, then a bracketed local timestamp tagged Web, then the
                // text.
                if (!Directory.Exists(Application.StartupPath + "\\Log"))
                {
                    Directory.CreateDirectory(Application.StartupPath + "\\Log");
                }

                if (!File.Exists(Application.StartupPath + "\\Log\\DVWeb_Log.log"))
                {
                    log = File.CreateText(Application.StartupPath + "\\Log\\DVWeb_Log.log");
                }
                else
                {
                    log = File.AppendText(Application.StartupPath + "\\Log\\DVWeb_Log.log");
                }
                //Logs "Date & Action"
                log.WriteLine(" ");
                log.WriteLine("[" + System.DateTime.Now.ToString() + " Web]" + " ");
                log.WriteLine(action);
                log.Close();
            }
            catch (Exception exp)
            {
                // Logging errors are swallowed, so WriteLog does not throw into the catch blocks
                // that call it.
                if ((log != null))
                {
                    log.Close();
                }
            }
        }



        /// <summary>
        /// Returns the WEB Manager Application Loaction
        /// </summary>

        public static void Applocation()
        {
            try
            {
                // Uses the assembly file's folder rather than the working directory, so Web.config
                // is found beside the executable however it is started.
                appPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
                appPath = Path.GetDirectoryName(appPath);               
              
            }
            catch (Exception ex)
            {
                WriteLog(ex.ToString());
            }
        }


        /// <summary>
        /// Checks if Key Exists in Web Manager's Config File.
        /// </summary>
        /// <param name="strKey"></param>
        /// <param name="attribute"></param>
        /// <param name="node"></param>
        /// <returns></returns>
        public static bool KeyExists(string strKey, string attribute, string node)
        {
            // Re-reads Web.config from appPath on every call and scans the direct children of the
            // node the XPath selects; a child matches when the named attribute equals strKey
            // exactly.
            XmlDocument doc = new XmlDocument();            
            Applocation();
            // Load is outside the try, so a missing or malformed Web.config throws to the caller;
            // from Main that ends startup with a log entry.
            doc.Load(appPath + "\\Web.config");
            // If the XPath selects nothing, enumerating the null node throws inside the try, and
            // the catch logs it and returns false.
            XmlNode configuationNode = doc.SelectSingleNode(node); 
            try
            {
                foreach (XmlNode currnode in configuationNode)
                {
                    if (currnode.Attributes[attribute] != null)
                    {
                        if (currnode.Attributes[attribute].Value == strKey)
                        {
                            return true;
                        }
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                WriteLog(ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Get the XMl Node from the Xml File
        /// </summary>
        /// <param name="TagName"></param>
        /// <param name="xmlKey"></param>
        /// <param name="xmlPath"></param>
        /// <returns></returns>
        public static string getXmlNode(string TagName, string xmlKey, string xmlPath)
        {
            try
            {
                XmlDocument xmlDoc = new XmlDocument();
                xmlDoc.Load(xmlPath);
                // Matching is by attribute position, not name: the first attribute must equal
                // xmlKey and the second attribute's value is returned, e.g. <add key="ConnStr"
                // value="x"/> gives "x".
                XmlNodeList nodeList = xmlDoc.GetElementsByTagName(TagName);
                for (int i = 0; i < nodeList.Count; i++)
                {
                    if (nodeList[i].Attributes[0].Value == xmlKey)
                    {
                      return nodeList[i].Attributes[1].Value;
                    }
                }
                // An empty string means not found; an element with fewer than two attributes
                // throws, and the catch also returns an empty string.
                return "";

            }
            catch (Exception ex)
            {
                WriteLog(ex.ToString());              
                return "";
            }
        }

        /// <summary>
        /// Set the XML Node in the Xml File
        /// </summary>
        /// <param name="TagName"></param>
        /// <param name="xmlKey"></param>
        /// <param name="keyValue"></param>
        /// <param name="node"></param>
        /// <param name="attributeKey"></param>
        /// <param name="attributeValue"></param>
        /// <param name="xmlPath"></param>
        public static void setXmlNode(string TagName, string xmlKey, string keyValue, string node, string attributeKey, string attributeValue, string xmlPath)
        {
            // Adds or updates one entry, then saves the whole document back to xmlPath.
            XmlDocument xmldoc = new XmlDocument();           
            try
            {
                xmldoc.Load(xmlPath);
                // KeyExists reads Web.config under appPath, not xmlPath, so its answer describes
                // this file only when xmlPath names that same file.
                if (KeyExists(xmlKey, attributeKey, node) == false)
                {
                    XmlNode childNode;
                    XmlNode chNode;
                    childNode = xmldoc.SelectSingleNode(node);
                    // A new entry is a clone of the node's first child with the attributes named
                    // attributeKey and attributeValue overwritten, so that child must exist and
                    // carry both attributes.
                    chNode = childNode.FirstChild.Clone();
                    chNode.Attributes[attributeKey].Value = xmlKey;
                    chNode.Attributes[attributeValue].Value = keyValue;
                    childNode.AppendChild(chNode);
                }
                else
                {
                    // Existing entries are matched by position as in getXmlNode; only the first
                    // element whose first attribute equals xmlKey has its second attribute
                    // changed.
                    XmlNodeList nodeList = xmldoc.GetElementsByTagName(TagName);
                    for (int i = 0; i < nodeList.Count; i++)
                    {
                        if (nodeList[i].Attributes[0].Value == xmlKey)
                        {
                            nodeList[i].Attributes[1].Value = keyValue;                            
                             break;                            
                        }

                    }
                
                }
                // Save runs only when every step above succeeded; an error before it is logged and
                // leaves the file unchanged.
                xmldoc.Save(xmlPath);  
            
            }
            catch (Exception ex)
            {
                WriteLog(ex.ToString());             
            }

        }

        /// <summary>
        /// AddEvent sends the integer value, not the name, as the EVENT parameter, so the numbers
        /// here are what the database receives.
        /// </summary>
        public enum AuditEvent
        {
            Subsetting = 1,
            Viewed = 2,
            Import = 3,
            Copy = 4,
            Routed = 5,
            Renamed = 6,
            Move = 7,
            CheckedIn = 8,
            CheckedOut = 9,
            VersionChanged = 10,
            ChangeAudit = 11,
            ProfileChanged = 12,
            ChangedSecurity = 13,
            ChangedOwner = 14,
            Delete = 15,
            Restore = 16,
            PermanentDeleted = 17,
            Export = 18,
            Scan = 19,
            Overwrite = 20,
            PrintPreview = 21,
            DocumentNoteChanged = 22,
            UndoCheckout = 23,
            Shared = 24,            
            DESCRIPTION = 124,
            SERIES = 125,
            BASEDATE = 126,
            CUSTOMFIELD = 127,
            HOLDTYPE = 128,
            HOLDREASON = 129,
            Volume = 130,
            OpenBatch = 131,
            ApprovedBatch = 132,
            RecordCreated = 133,
            RemoveRecord = 134,
            DisposedRecord = 135

        }
        /// <summary>
        /// Sent as the ACCESS parameter: 0 for Access, 1 for Denied.
        /// </summary>
        public enum AuditAccess
        {
            Access = 0,
            Denied = 1
        }

        /// <summary>
        /// Used to record the Audit Event
        /// </summary>
        /// <param name="fileId"></param>
        /// <param name="ev"></param>
        /// <param name="Remarks"></param>
        /// <param name="access"></param>
        /// <param name="ActionFlag"></param> 
        public static void AddEvent(String fileId, Program.AuditEvent ev, string Remarks, Program.AuditAccess access, int ActionFlag = 2)
        {
            ArrayList arListParam = null;
            ArrayList arlistInfo = null;

            try
            {
                // File ids longer than 10 characters are skipped with no log entry; a null fileId
                // throws and is logged.
                if (fileId.Length > 10)
                {
                    return;
                }
                // The two lists are parallel: the name at each index pairs with the value at the
                // same index, so additions must stay in step.
                arListParam = new ArrayList();
                arlistInfo = new ArrayList();
                arListParam.Add("FILEIDS");
                arlistInfo.Add(fileId);

                arListParam.Add("USERID");
                arlistInfo.Add(strUserId);

                arListParam.Add("EVENT");
                arlistInfo.Add(Convert.ToInt32(ev));

                arListParam.Add("FLG");
                // ActionFlag is 2 whenever the caller omits it.
                arlistInfo.Add(ActionFlag);

                arListParam.Add("REMARKS");
                arlistInfo.Add(Remarks);

                arListParam.Add("ACCESS");
                arlistInfo.Add(Convert.ToInt32(access));

                // Needs objDB, which exists only after Main's configured path; before that the
                // null reference is caught and logged.
                objDB.storeProcedureNonQuery("ADDAUDITEVENT", arListParam, arlistInfo);
            }
            catch (Exception exp)
            {
                WriteLog(exp.ToString());
            }
        }

        /// <summary>
        /// Creates a Shortcut for the Web Manager on the Desktop.
        /// </summary>
        /// <param name="destPath"></param>
        /// <param name="targetFile"></param>
        /// <param name="iconPath"></param>

        public static void CreateShortCut(string destPath, string targetFile, string iconPath = null)
        {

            WshShellClass WshShell = null;
            IWshShortcut MyShortcut = null;
            try
            {
                // An existing file at destPath is left as it is, so an old shortcut is not
                // updated.
                if (!File.Exists(destPath))
                {
                    WshShell = new WshShellClass();
                    // Uses the Windows Script Host shell object; Save writes the shortcut file at
                    // destPath.
                    MyShortcut = (IWshShortcut)WshShell.CreateShortcut(destPath);
                    MyShortcut.TargetPath = targetFile;
                    MyShortcut.Description = "Web Manager";
                    if (iconPath != null)
                    {
                        MyShortcut.IconLocation = iconPath;
                    }
                    MyShortcut.Save();
                }
            }
            catch (Exception exp)
            {
                WriteLog(exp.ToString());
            }
            finally
            {
                WshShell = null;
            }

        }


        /// <summary>
        /// Used to get Localised text string for Error Codes and display message box. (Super Detailed language messages)
        /// </summary>
        /// <param name="tag"></param>
        /// <returns></returns>

        public static string Message(string tag)
        {
            try
            {
                // Looks up tag under the current UI culture; an unknown tag gives null, and an
                // exception such as LocRM not yet created is logged and also gives null.
                return LocRM.GetString(tag);
            }
            catch (Exception exp)
            {
                WriteLog(exp.ToString());
                return null;
            }            
        }


        /// <summary>
        /// Authenticates a domain user through the server.
        /// </summary>
        /// <returns></returns>
        public static short DOMAINUSER_AUTHENTICATION(string UNAME, string UPWD)
        {
            // Opens its own connection to the server named by the DocsServer entry, including the
            // greeting in DoTalk, before sending the request.
            InitilizeConn(getXmlNode("add", "DocsServer", appPath + "\\Web.config"));           
            if (strConnectMode == ConnMode.Connect)
            {
                try
                {
                    // The request is one ASCII message: DUA5, the user name, '>', then the
                    // password.
                    Program.SendMessage(clientSocket, DOMAINUSERAUTHENTICATION + UNAME + ">" + UPWD);                   
                    byte[] buffer = new byte[513];
                    string serverReply = null;
                    int countRead = 0;
                    try
                    {
                        countRead = clientSocket.Receive(buffer, buffer.Length, SocketFlags.None);                       
                        serverReply = System.Text.Encoding.ASCII.GetString(buffer);
                        serverReply = serverReply.Trim();
                        if (countRead > 0)
                        {
                            string strMsg = ParseMessage(serverReply);
                            if (strMsg == DOMAINUSERAUTHENTICATION)
                            {                              
                                // The payload after DUA5 is parsed as the status, e.g. "DUA51"
                                // gives 1. Every local failure returns 3, so callers cannot tell
                                // it apart from a 3 sent by the server.
                                return (short.Parse(serverReply.Substring(4)));
                            }
                            else
                            {
                                return 3;
                            }
                        }
                        else
                        {
                            return 3;
                        }
                    }
                    catch (Exception exp)
                    {
                        return 3;
                    }

                }
                catch (Exception exp)
                {
                    return 3;
                }
                finally
                {
                    // The connection is closed on every path through the connected branch,
                    // including the returns above.
                    SocketClose();
                }
            }
            else
                return 3;

        }


       /// <summary>
       /// This method is used to display the Login Form For Web Manager.
       /// </summary>
       /// <returns></returns>

        public static bool login()
        {
            try
            {
                // A RemPass registry value decides whether a remembered user may skip the form; a
                // missing key or value throws, and the catch returns false, so Main exits.
                bool rempass = System.Convert.ToBoolean(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVWeb").GetValue("RemPass").ToString());
                if (rempass == false)
                {
                    // Without remembered credentials the login form decides, and only
                    // DialogResult.OK continues.
                    frmLogin objlogin = new frmLogin();
                    if (objlogin.ShowDialog() == DialogResult.OK)
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    DataSet ds = new DataSet();
                    string PwdST;

                    strUserId = (string)Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVWeb").GetValue("UserID");
                    // Single quotes are doubled before the id goes into the SQL text; a missing
                    // registry value becomes an empty id.
                    string safeUserId = (strUserId ?? "").Replace("'", "''");

                    // Only rows with DELFLAG '1' count; when no row matches, the form is shown
                    // instead.
                    ds = objDB.cmdDataset("SELECT USERID,USERNAME FROM USERMASTER WHERE USERID='" + safeUserId + "' AND DELFLAG='1'");
                   
                    if (ds.Tables[0].Rows.Count > 0)
                    {
                        strUserName = ds.Tables[0].Rows[0]["USERNAME"].ToString();

                        // When cmdExecuteScalar yields -1 for the GR0001 membership query the form
                        // is shown; any other result skips it and accepts the remembered user.
                        if (System.Convert.ToString(objDB.cmdExecuteScalar("SELECT USERID FROM USERGROUP WHERE USERID='" + safeUserId + "' AND GROUPID='GR0001'", false)) == "-1")
                        {
                            frmLogin objlogin = new frmLogin();
                            if (objlogin.ShowDialog() == DialogResult.OK)
                            {
                                return true;
                            }
                            else
                            {
                                return false;
                            }
                        }


                        // The remembered user is accepted without a dialog, with strUserId and
                        // strUserName already set.
                        return true;
                    }
                    else
                    {
                        frmLogin objlogin = new frmLogin();
                        if (objlogin.ShowDialog() == DialogResult.OK)
                        {
                            return true;
                        }
                        else
                        {
                            return false;
                        }
                    }
                    
                }
            }
            catch (Exception exp)
            {
                WriteLog(exp.ToString());
                return false;
            }  
        
        }


        /// <summary>
        /// Returns the WebSite Name for Privero Web API
        /// </summary>
        /// <returns></returns>
        public static string getWebsiteName()
        {
            try
            {
                // getXmlNode catches its own errors, so a missing entry or unreadable file gives
                // an empty site name.
                return getXmlNode("add", "WebSite", appPath + "\\Web.config");              
            }
            catch (Exception exp)
            {
                WriteLog(exp.ToString());
                return "";
            }  
           

        }

 
}

}
