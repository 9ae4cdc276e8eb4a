// Stand-in for the ERP's SOAP web service CAdxWebServiceXmlCC (operations read, query and run),
// a server that can't be had here. It listens on 127.0.0.1 only and answers SOAP 1.1
// document/literal calls from the JSON files of a data folder:
//   users.json      [{USR, PASSWORD, NAME}]       every call must carry a user and its password
//   companies.json  [{CPY, CPYNAM, CPYSHO, LEG, EECNUM}]
//   vatentries.json [{VATENTNUM, CPY, DCLSTRDAT, DCLENDDAT, STA, VERSION, AMOUNTS: [9 box amounts]}]
//   statuses.json   {labels: {LANG: {STA: label}}, submission: {SVA code: new STA}}
// Public web services: OAUS (users), COMPANIES, MTDVFE (VAT entries and their forms) and the
// subprogram MTDSUBVFE (records a submission answer on a VAT entry, saving vatentries.json).
// Results are JSON text in resultXml, as the client asks with adxwss.optreturn=json.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Xml.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace X3WebService
{
    /// <summary>
    /// Answers SOAP calls on a background thread that HttpListener feeds. Serve parses each
    /// request, hands the first element inside the SOAP Body to Answer, and wraps what comes back
    /// in an operation-named response or a fault. Answer checks the caller against users.json. It
    /// then picks a table, key field and JSON shapes by public name and runs a query or read. A run
    /// of MTDSUBVFE goes to Submission, which rewrites vatentries.json. Data files are read again
    /// on every call, so edits on disk show up at once.
    /// </summary>
    public class X3Server : IDisposable
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        static readonly XNamespace Wss = "http://www.adonix.com/WSS";
        readonly HttpListener listener = new HttpListener();
        readonly string dataFolder;

        public int Port { get; }

        /// <summary>Starts serving at once; port 0 takes a free port.</summary>
        public X3Server(string dataFolder, int port)
        {
            this.dataFolder = dataFolder;
            // When the port is 0, FreePort binds a loopback listener to port 0 so the system picks
            // a free port, reads that port and releases it.
            Port = port != 0 ? port : FreePort();
            listener.Prefixes.Add("http://127.0.0.1:" + Port + "/");
            listener.Start();
            // The thread is a background thread, so it doesn't keep the process alive by itself.
            // Program keeps it alive by sleeping forever.
            new Thread(Serve) { IsBackground = true }.Start();
        }

        static int FreePort()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return port;
        }

        /// <summary>
        /// Closing the listener makes GetContext throw, which ends the Serve loop.
        /// </summary>
        public void Dispose() => listener.Close();

        void Serve()
        {
            while (true)
            {
                HttpListenerContext http;
                try { http = listener.GetContext(); }
                catch (Exception) { return; }
                XElement body;
                try
                {
                    // The whole body is read, and the first child of soap:Body names the
                    // operation. For example, a read element gives readResponse below.
                    XElement call = XDocument.Parse(new StreamReader(http.Request.InputStream).ReadToEnd()).Root.Element(Soap + "Body").Elements().First();
                    body = new XElement(Wss + (call.Name.LocalName + "Response"), Answer(call));
                }
                catch (Exception e)
                {
                    // Any exception, such as malformed XML, a missing callContext, an unreadable
                    // data file or a duplicate key, becomes a SOAP fault with HTTP 500. Refusals
                    // such as a wrong password are instead status-0 returns sent with HTTP 200.
                    http.Response.StatusCode = 500;
                    body = new XElement(Soap + "Fault", new XElement("faultcode", "soapenv:Server"), new XElement("faultstring", e.Message));
                }
                byte[] reply = Encoding.UTF8.GetBytes(new XDocument(new XElement(Soap + "Envelope",
                    new XAttribute(XNamespace.Xmlns + "soapenv", Soap), new XElement(Soap + "Body", body))).ToString(SaveOptions.DisableFormatting));
                http.Response.ContentType = "text/xml; charset=utf-8";
                // One request per connection, with the length set before writing.
                http.Response.KeepAlive = false;
                http.Response.ContentLength64 = reply.Length;
                http.Response.OutputStream.Write(reply, 0, reply.Length);
                http.Response.Close();
            }
        }

        /// <summary>
        /// Elements match by local name, whatever their namespace. The result is null when the
        /// parent or the element is absent.
        /// </summary>
        static string Value(XElement parent, string name) =>
            (string)parent?.Elements().FirstOrDefault(e => e.Name.LocalName == name);

        XElement Answer(XElement call)
        {
            string operation = call.Name.LocalName;
            XElement context = call.Elements().First(e => e.Name.LocalName == "callContext");
            string lang = Value(context, "codeLang"), publicName = Value(call, "publicName");
            var keys = call.Elements().Where(e => e.Name.LocalName == "objectKeys").Elements()
                .ToDictionary(k => Value(k, "key"), k => Value(k, "value"));
            // A missing listSize counts as 0, and Take(0) then gives a query no rows.
            int listSize = int.Parse(Value(call, "listSize") ?? "0");
            // The Return element always has messages, which are empty without a message. It has
            // resultXml only when there is JSON, and a status of 1 for success or 0 for failure.
            Func<int, string, string, XElement> result = (status, json, message) => new XElement(Wss + (operation + "Return"),
                new XElement(Wss + "messages", message == null ? null : new XElement(Wss + "CAdxMessage", new XElement(Wss + "message", message))),
                json == null ? null : new XElement(Wss + "resultXml", json),
                new XElement(Wss + "status", status));

            // Every call is checked, OAUS included. The user name is compared ignoring case, and
            // the password exactly.
            JArray users = Load("users.json");
            if (!users.Any(u => string.Equals((string)u["USR"], Value(context, "codeUser"), StringComparison.OrdinalIgnoreCase)
                && (string)u["PASSWORD"] == Value(context, "password")))
                return result(0, null, "Invalid user or password");

            JArray table;
            string keyField;
            Func<JObject, JToken> readShape, listShape;
            switch (publicName)
            {
                case "OAUS":
                    table = users;
                    keyField = "USR";
                    readShape = r => Pick(r, "USR", "NAME");
                    listShape = readShape;
                    break;
                case "COMPANIES":
                    table = Load("companies.json");
                    keyField = "CPY";
                    readShape = r => new JObject { ["CPY0_1"] = Pick(r, "CPY", "CPYNAM", "CPYSHO", "LEG"), ["CPY1_2"] = Pick(r, "EECNUM") };
                    listShape = r => Pick(r, "CPY", "CPYNAM");
                    break;
                case "MTDVFE":
                    table = Load("vatentries.json");
                    keyField = "VATENTNUM";
                    readShape = r =>
                    {
                        // SVA stays null until Submission has stored one on the entry.
                        JObject head = Pick(r, "VATENTNUM", "CPY", "DCLSTRDAT", "DCLENDDAT", "STA", "SVA");
                        head["STA_LBL"] = Label(lang, r["STA"]);
                        return new JObject
                        {
                            ["VFE0_1"] = head,
                            ["VFE1_1"] = Pick(r, "VERSION"),
                            ["VFE1_2"] = new JArray(r["AMOUNTS"].Select((amount, i) => new JObject { ["BOX"] = i + 1, ["VATAMT"] = amount }))
                        };
                    };
                    listShape = r =>
                    {
                        JObject row = Pick(r, "VATENTNUM", "CPY", "DCLSTRDAT", "DCLENDDAT");
                        row["C4"] = Label(lang, r["STA"]);
                        return row;
                    };
                    break;
                case "MTDSUBVFE":
                    // MTDSUBVFE is answered only for run. A read or query of it gets the
                    // not-published message.
                    if (operation != "run")
                        goto default;
                    return Submission(JObject.Parse(Value(call, "inputXml")), result);
                default:
                    return result(0, null, "Web service " + publicName + " is not published for " + operation);
            }
            if (operation == "query")
            {
                // Every key filter must match its field through Like. The pattern is escaped so
                // only * is a wildcard, anchored and case-insensitive, so "GB*" matches "gb01" but
                // not "XGB". A field that is missing reads as null and excludes the row. Rows come
                // in file order, at most listSize of them.
                var rows = table.Cast<JObject>().Where(r => keys.All(k => Like((string)r[k.Key], k.Value))).Take(listSize).Select(listShape);
                return result(1, new JArray(rows).ToString(), null);
            }
            // For the three tables, only run is left at this point, and it is refused.
            if (operation != "read")
                return result(0, null, publicName + " is not a subprogram");
            // Only the key named by keyField counts, and other keys are ignored. If it is absent,
            // the key is null, and only a record lacking that field would match.
            keys.TryGetValue(keyField, out string key);
            JObject record = table.Cast<JObject>().FirstOrDefault(r => string.Equals((string)r[keyField], key, StringComparison.OrdinalIgnoreCase));
            if (record == null)
                return result(0, null, publicName + ": record " + key + " does not exist");
            return result(1, readShape(record).ToString(), null);
        }

        /// <summary>MTDSUBVFE: stores the submission code and response on the VAT entry and moves its status.</summary>
        XElement Submission(JObject input, Func<int, string, string, XElement> result)
        {
            JArray entries = Load("vatentries.json");
            // VATENTNUM is compared exactly here, case included, unlike read.
            JObject entry = entries.Cast<JObject>().FirstOrDefault(r => (string)r["VATENTNUM"] == (string)input["VATENTNUM"]);
            if (entry == null)
                return result(0, null, "VAT entry " + input["VATENTNUM"] + " does not exist");
            // The input's SVA and messages are stored as given, the messages under SUBMISSION.
            entry["SVA"] = input["SVA"];
            entry["SUBMISSION"] = input["messages"];
            // The submission map goes from SVA code to new status. With no mapping for the code,
            // or no map at all, STA is kept.
            JToken newStatus = Load<JObject>("statuses.json")["submission"]?[(string)input["SVA"]];
            if (newStatus != null)
                entry["STA"] = newStatus;
            // The whole array is written back as indented JSON, replacing the file.
            File.WriteAllText(Path.Combine(dataFolder, "vatentries.json"), entries.ToString());
            // The input is echoed back with success set to true.
            input["success"] = true;
            return result(1, input.ToString(), null);
        }

        /// <summary>
        /// Looks up labels[lang][status]. A null lang is looked up as "". If the language or status
        /// has no label, the raw status is returned.
        /// </summary>
        string Label(string lang, JToken status) =>
            (string)Load<JObject>("statuses.json")["labels"]?[lang ?? ""]?[(string)status] ?? (string)status;

        /// <summary>
        /// Fields are copied by name, and a missing field becomes a property with a null value.
        /// </summary>
        static JObject Pick(JObject record, params string[] fields) =>
            new JObject(fields.Select(f => new JProperty(f, record[f])));

        /// <summary>Key filters of a query: equal, or a pattern where * stands for any text.</summary>
        static bool Like(string value, string pattern) =>
            value != null && Regex.IsMatch(value, "^" + Regex.Escape(pattern).Replace(@"\*", ".*") + "$", RegexOptions.IgnoreCase);

        JArray Load(string file) => Load<JArray>(file);

        /// <summary>
        /// The file is parsed on every call. A root of another JSON type than T fails the cast,
        /// which becomes a fault.
        /// </summary>
        T Load<T>(string file) where T : JToken =>
            (T)JToken.Parse(File.ReadAllText(Path.Combine(dataFolder, file)));
    }
}
