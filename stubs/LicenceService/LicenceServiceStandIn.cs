// Stands in for the subscription licence web service that the licensing SDK (QuaviTia.CYDEVIA.SLS)
// calls over SOAP 1.2. It holds no customers and issues no sessions, so it refuses every
// operation with the service's fault: GetSessionID with a verification mismatch (or an unknown
// source id when none is given), the session-bearing operations with an unknown session id, and
// anything unreadable with invalid parameters. It listens on 127.0.0.1 only.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Xml;
using System.Xml.Linq;

namespace LicenceService
{
    public sealed class LicenceServiceStandIn : IDisposable
    {
        public const string TypesNamespace = "http://licence.lic.cydevia.vendor.example/types";
        const string Soap12Namespace = "http://www.w3.org/2003/05/soap-envelope";
        const string ServicePath = "/lic/services/LicenceService";

        static readonly string[] Operations =
        {
            "GetSessionID", "CloseSession", "GetCustomerEntitlement", "RegisterSoftwareInstallation",
            "UnregisterSoftwareInstallation", "GetSoftwareInstallations", "NotifyLicenceInfringement",
            "RegisterCustomerAndSoftware", "RegisterSoftware"
        };

        readonly HttpListener _listener = new HttpListener();
        readonly Thread _thread;
        readonly List<XElement> _requests = new List<XElement>();

        LicenceServiceStandIn(int port)
        {
            Port = port;
            _listener.Prefixes.Add(string.Format("http://127.0.0.1:{0}/", port));
            _listener.Start();
            _thread = new Thread(Serve) { IsBackground = true, Name = "LicenceService stand-in" };
            _thread.Start();
        }

        /// <summary>Starts listening on 127.0.0.1 at the given port, or at a free one for 0.</summary>
        public static LicenceServiceStandIn Start(int port = 0)
        {
            return new LicenceServiceStandIn(port == 0 ? FreePort() : port);
        }

        public int Port { get; private set; }

        public string Url
        {
            get { return string.Format("http://127.0.0.1:{0}{1}", Port, ServicePath); }
        }

        /// <summary>The operation elements received so far (body content of each request).</summary>
        public IList<XElement> Requests
        {
            get { lock (_requests) { return _requests.ToList(); } }
        }

        public static int FreePort()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return port;
        }

        void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try
                {
                    context = _listener.GetContext();
                }
                catch (Exception)
                {
                    return; // stopped
                }
                try
                {
                    Handle(context);
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine("LicenceService stand-in: " + ex.Message);
                    try { context.Response.Abort(); } catch (Exception) { }
                }
            }
        }

        void Handle(HttpListenerContext context)
        {
            HttpListenerRequest request = context.Request;
            if (request.HttpMethod != "POST")
            {
                // A plain GET shows the endpoint is up, as a SOAP endpoint's page does.
                Write(context.Response, 200, "text/plain; charset=utf-8", "LicenceService (SOAP 1.2) stand-in: every operation is refused.");
                return;
            }

            string body;
            using (var reader = new StreamReader(request.InputStream, Encoding.UTF8))
            {
                body = reader.ReadToEnd();
            }

            XElement operation = ReadOperation(body);
            string fault;
            string reason;
            if (operation == null || operation.Name.Namespace != TypesNamespace || !Operations.Contains(operation.Name.LocalName))
            {
                fault = "InvalidParametersFault";
                reason = "The request is not an operation of this service";
            }
            else
            {
                lock (_requests) { _requests.Add(operation); }
                fault = Refuse(operation, out reason);
            }
            Write(context.Response, 500, "application/soap+xml; charset=utf-8", Fault(fault, reason));
        }

        static XElement ReadOperation(string body)
        {
            try
            {
                XElement envelope = XElement.Parse(body);
                XNamespace soap = Soap12Namespace;
                XElement soapBody = envelope.Name == soap + "Envelope" ? envelope.Element(soap + "Body") : null;
                return soapBody == null ? null : soapBody.Elements().FirstOrDefault();
            }
            catch (XmlException)
            {
                return null;
            }
        }

        /// <summary>
        /// Picks the refusal for an operation from what it carries: with no customers on record a
        /// session is never granted, and no session id is ever known.
        /// </summary>
        static string Refuse(XElement operation, out string reason)
        {
            XNamespace types = TypesNamespace;
            string name = operation.Name.LocalName;
            if (name == "GetSessionID")
            {
                if (string.IsNullOrEmpty((string)operation.Element(types + "SourceID")))
                {
                    reason = "The Source ID is not recognised";
                    return "UnknownSourceIDFault";
                }
                reason = string.Format("Customer '{0}' with serial number '{1}' is not known",
                    (string)operation.Element(types + "CustomerID"), (string)operation.Element(types + "SerialNumber"));
                return "VerificationMismatchFault";
            }
            if (operation.Element(types + "SessionID") != null)
            {
                reason = string.Format("Session '{0}' is not known", (string)operation.Element(types + "SessionID"));
                return "UnknownSessionIDFault";
            }
            reason = "Registration is not available";
            return "GeneralFault";
        }

        static string Fault(string faultElement, string reason)
        {
            XNamespace soap = Soap12Namespace;
            XNamespace types = TypesNamespace;
            var envelope = new XElement(soap + "Envelope",
                new XAttribute(XNamespace.Xmlns + "soap", Soap12Namespace),
                new XAttribute(XNamespace.Xmlns + "lic", TypesNamespace),
                new XElement(soap + "Body",
                    new XElement(soap + "Fault",
                        new XElement(soap + "Code", new XElement(soap + "Value", "soap:Sender")),
                        new XElement(soap + "Reason", new XElement(soap + "Text", new XAttribute(XNamespace.Xml + "lang", "en"), reason)),
                        new XElement(soap + "Detail", new XElement(types + faultElement, reason)))));
            return "<?xml version=\"1.0\" encoding=\"utf-8\"?>" + envelope.ToString(SaveOptions.DisableFormatting);
        }

        static void Write(HttpListenerResponse response, int status, string contentType, string text)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(text);
            response.StatusCode = status;
            response.ContentType = contentType;
            response.ContentLength64 = bytes.Length;
            response.OutputStream.Write(bytes, 0, bytes.Length);
            response.OutputStream.Close();
        }

        public void Dispose()
        {
            try { _listener.Stop(); _listener.Close(); } catch (Exception) { }
        }
    }
}
