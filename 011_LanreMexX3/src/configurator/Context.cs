/*
 * Holds one connection entry of the Sage X3 client configuration, a single '#'-separated line of
 * at least 32 fields. LoadContextFromString turns a line into a Context by field position, and
 * CreateConfLine writes the fields back in the same positions. WebServiceUrl builds the
 * web-service address from server, portWebService and pathWeb. The language passes through
 * languageX3 on both read and write, and isValid checks the entry by opening a TCP connection to
 * the web-service port.
 */
using System;
using System.Net;
using System.Net.Sockets;

namespace LanreMex.X3.configurator
{
    /// <summary>
    /// A Context is composed by:
    /// a name
    /// a Folder
    /// an Host
    /// a port
    /// a port of web service
    ///
    /// </summary>
    public class Context
    {
        // index of the context's line in the config file, counting every line
        public int LineNumber;
        public string Name;
        public string user;
        public string userSys;
        public string password;
        public string alias;
        /// <summary>
        /// Stored form of the language; the config line is read and written through languageX3,
        /// which swaps BRY for BRI.
        /// </summary>
        public string language;
        // Temp sans STATUT
        public string pathWeb = "/adxwsvc/services/CAdxWebServiceXmlCC";
        public string WebServiceUrl
        {
            get { return "http://" + server + ":" + this.portWebService + this.pathWeb; }
        }
        public string sqlserver = "";
        public string serverTraitement = "";
        public string server = "";
        public int portWebService;
        public int port;

        /// <summary>
        /// These defaults only matter for a Context built directly; LoadContextFromString
        /// overwrites num0 to num4 from fields 11, 18, 20, 21 and 27.
        /// </summary>
        public int num0 = 1;
        public int num1 = 1;
        public int num2;
        public int num3;
        public int num4 = 1;
        public string key;
        public string dataSource;
        public string unknown1;
        public string autre;
        public string comment;
        public string version;
        public string onLineHelpLocation;
        public string onlineHepFileName;
        public string specialChar1;
        public string specialChar2;
        public string specialChar3;
        public string specialChar4;
        /// <summary>
        /// temp1 and temp2 are loaded from fields 6 and 7, but CreateConfLine writes those two
        /// fields empty.
        /// </summary>
        public string temp1;
        public string temp2;
        // Attention conversion pour la langue du wsdl!
        public string languageX3
        {
            // The file value BRY is held as BRI and the getter turns BRI back into BRY, so a line
            // read and rewritten keeps BRY while language holds BRI; every other code passes
            // through unchanged.
            get
            {
                if (this.language == "BRI")
                    return "BRY";
                else return this.language;
            }
            set
            {
                if (value == "BRY")
                    this.language = "BRI";
                else this.language = value;
            }
        }
        #region configuration File

        /// <summary>
        /// "ALIAS#SERVER#PORT#STATUT#DATASOURCE#TEMP1 #TEMP2 #NUM#CONNECTION#ONLINEHLPLOC#ONLINEHLPUSE #OPERATIONTREE#NUM#NOM#USER#ASKEY#USERSYS#USESYSTEMDATE# 
        /// SERVER_H#1#SERVER#1#1#OVRCLOSE#OVROPEN#ONLINEHLPFIL#LANGUAGE#1#AUTRE#SPECIAL#COMMENT#VERSION" 
        /// </summary>
        //-------------------------------------------------------------------------

        public bool isValid
        {
            get
            {
                // Each read does a DNS lookup and TCP connect, so it can block; a port of 0, which
                // is what an unparsable field 4 leaves, fails without any network call.
                if (this.portWebService == 0) return false;
                if (!CheckServerAvailablity(this.server, this.portWebService)) return false;
                return true;
            }
        }

        public override string ToString()
        {
            return this.Name;
        }

        // Read a conf line
        public static Context LoadContextFromString(string lineContext, int _LineNumber)
        {
            // Decompose the line with the separator '#'
            // ALIAS#SERVER#PORT#STATUT#DATASOURCE#TEMP1 #TEMP2 #NUM#CONNECTION#ONLINEHLPLOC#ONLINEHLPUSE #OPERATIONTREE#NUM#NOM#USER#ASKEY#USERSYS#USESYSTEMDATE# 
            // SERVER_H#1#SERVER#1#1#OVRCLOSE#OVROPEN#ONLINEHLPFIL#LANGUAGE#1#AUTRE#SPECIAL#COMMENT#VERSION
            string[] args = lineContext.Split('#');
            // On récupère 32 champs
            if (args.Length < 32)
                return null;
            int _portWebService = 0;
            // TryParse leaves 0 on a non-numeric field 4, so such a line still loads but isValid
            // is false, whereas the int.Parse fields below reject the whole line.
            Int32.TryParse(args[4], out _portWebService);
            
            // Add alias

            Context context;
            try
            {
            // Fields are taken by position; indexes 9, 10 and 16 are not read, and language is set
            // through the languageX3 setter.
            context = new Context
            {
                LineNumber = _LineNumber,
                alias = args[0],
                sqlserver = args[1],
                port = int.Parse(args[2]),
                unknown1 = args[3],
                portWebService = _portWebService,
                dataSource = args[5],
                temp1 = args[6],
                temp2 = args[7],
                onLineHelpLocation = args[8],
                num0 = int.Parse(args[11]),
                Name = args[12],
                user = args[13],
                key = args[14],
                userSys = args[15],
                serverTraitement = args[17],
                num1 = int.Parse(args[18]),
                server = args[19],
                num2 = int.Parse(args[20]),
                num3 = int.Parse(args[21]),
                specialChar1 = args[22],
                specialChar2 = args[23],
                specialChar3 = args[24],
                onlineHepFileName = args[25],
                languageX3 = args[26],
                num4 = int.Parse(args[27]),
                autre = args[28],
                specialChar4 = args[29],
                comment = args[30],
                version = args[31],
            };
            }
            catch (FormatException)
            {
                // A non-numeric value in any int.Parse field makes the line unusable, and null
                // tells ReaderFile to skip it while still counting the line.
                return null;
            }

            return context;
        }

        // Create a conf line in specific configSage line Format
        public String CreateConfLine()
        {
            //Do not want empty sql or apphost server
            if (this.serverTraitement == "")
                this.serverTraitement = this.server;
            // These two steps change the object itself: with both empty, serverTraitement and then
            // sqlserver take the value of server.
            if (this.sqlserver == "")
                this.sqlserver = this.serverTraitement;
            // "ALIAS#SQLSERVER#PORT#TEXTE#PORTWAS#DATASOURCE#TEMP1 #TEMP2 #FOLDER#ONLINEHLPLOC#ONLINEHLPUSE #OPERATIONTREE#lang#NOM#USER#ASKEY#USERSYS#USESYSTEMDATE# 
            // AppHost#1#SERVER#1#1#OVRCLOSE#OVROPEN#ONLINEHLPFIL#LANGUAGE#1#AUTRE#SPECIAL#COMMENT#VERSION";
            // Context of sql database server

            string valueToWrite = "";
            valueToWrite += this.alias + "#";
            valueToWrite += this.sqlserver + "#";
            valueToWrite += this.port + "#";
            // Old #TEXTE# -> #unknown1
            valueToWrite += this.unknown1 + "#";
            valueToWrite += this.portWebService + "#";
            valueToWrite += this.dataSource + "#";
            // Fields 6 and 7 are written empty here, as are 9, 10 and 16 below.
            valueToWrite += "#";
            valueToWrite += "#";

            valueToWrite += this.onLineHelpLocation + "#";
            valueToWrite += "#";
            valueToWrite += "#";
            valueToWrite += this.num0 + "#";
            valueToWrite += this.Name + "#";
            valueToWrite += this.user + "#";
            valueToWrite += this.key + "#";
            valueToWrite += this.userSys + "#";
            valueToWrite += "#";
            valueToWrite += this.serverTraitement + "#";
            valueToWrite += this.num1 + "#";
            valueToWrite += this.server + "#";
            valueToWrite += this.num2 + "#";
            valueToWrite += this.num3 + "#";
            valueToWrite += this.specialChar1 + "#";
            valueToWrite += this.specialChar2 + "#";
            valueToWrite += this.specialChar3 + "#";
            valueToWrite += this.onlineHepFileName + "#";
            valueToWrite += this.languageX3 + "#";
            valueToWrite += this.num4 + "#";
            valueToWrite += this.autre + "#";
            valueToWrite += this.specialChar4 + "#";
            valueToWrite += this.comment + "#";
            // The trailing '#' after version makes Split give 33 fields, which
            // LoadContextFromString accepts since it needs at least 32.
            valueToWrite += this.version + "#";
            return valueToWrite;
        }

        //-------------------------------------------------------------------------
        public bool CheckServerAvailablity(string serverIPAddress, int port)
        {
            // try to access server 
            try
            {
                // Uses the first address the host name resolves to; a failed lookup, an empty
                // address list or a refused connection all land in the catch and give false.
                IPHostEntry hostEntry = Dns.GetHostEntry(serverIPAddress);
                IPAddress ipAddress = hostEntry.AddressList[0];
                TcpClient tcpClient = new TcpClient();
                tcpClient.Connect(ipAddress, port);
                bool connected = tcpClient.Connected;
                tcpClient.Close();
                return connected;
            }
            catch
            {
                return false;
            }
        }
        #endregion
    }
}
