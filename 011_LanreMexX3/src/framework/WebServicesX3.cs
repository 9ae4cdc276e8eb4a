/*
 * Wraps a generated SOAP client so callers can run, read and query named web services and get each
 * reply back as a dynamic JSON tree. InitObjects builds a call context and InitwebServicesX3
 * creates the client, and both must run before any call, because the parameterless constructor
 * leaves MonService unset. Every call stores its reply in Result, and traiteRetour turns that into
 * Resultjson and lastMessages. Callers fill CleesParam with key values before Read or Liste, which
 * clear it afterwards. Reading isConnected performs two remote calls each time.
 */
using System;
using System.Collections.Generic;


using Newtonsoft.Json;
using System.Linq;
using LanreMex.X3.webServicesX3V6;

using System.ServiceModel;
using System.Text;

namespace LanreMex.X3.framework
{
    class WebServicesX3
    {
        private static string versionReference = "1.0.0";

        public CAdxCallContext Context;
        public CAdxWebServiceXmlCCClient MonService;
        private CAdxResultXml Result;
        public List<CAdxParamKeyValue> CleesParam;
        public List<CAdxMessage> lastMessages;
        /// <summary>
        /// Holds the last reply converted by traiteRetour, so callers can use dynamic member access
        /// such as status or resultXml.
        /// </summary>
        public Object Resultjson;
        private string LastDataWebService;
        public Boolean isConnected
        {
            get
            {
                return testConnection();
            }
        }

        public string _webServiceUrl = "http://x3server.example:28890/adxwsvc/services/CAdxWebServiceXmlCC";

        public WebServicesX3()
        {
            InitObjects();
        }

        public WebServicesX3(string WebServiceUrl, string user, string password, string alias, string language)
        {
            InitObjects();
            InitwebServicesX3(WebServiceUrl, user, password, alias, language);

        }
        public void InitObjects()
        {
            Context = new CAdxCallContext();
            Result = new CAdxResultXml();
            Resultjson = new object();
            // Starts with one blank message, so lastMessages is never empty before the first call.
            lastMessages = new List<CAdxMessage>() { new CAdxMessage() };
            // Turns tracing off and asks for a beautified JSON return, which is why ReadResult and
            // ListeResult parse resultXml as JSON text.
            Context.requestConfig = "adxwss.trace.on=off&adxwss.trace.size=16384&adonix.trace.on=off&adonix.trace.level=3&adonix.trace.size=8&adxwss.optreturn=json&adxwss.beautify=true";
            CleesParam = new List<CAdxParamKeyValue>();
            LastDataWebService = "";
        }

        public void InitwebServicesX3(string WebServiceUrl, string user, string password, string alias, string language)
        {
            try
            {
                // Timeouts are three minutes each, and the buffer and message limits are 104857600
                // bytes, which is 100 MiB.
                BasicHttpBinding binding = new BasicHttpBinding()
                {
                    Name = "CAdxWebServiceXmlCCSoapBinding",
                    MessageEncoding = WSMessageEncoding.Text,
                    TextEncoding = Encoding.UTF8,
                    TransferMode = TransferMode.Buffered,
                    Namespace = "http://www.adonix.com/WSS",
                    HostNameComparisonMode = HostNameComparisonMode.StrongWildcard,
                    CloseTimeout = new TimeSpan(0, 3, 0),
                    OpenTimeout = new TimeSpan(0, 3, 0),
                    ReceiveTimeout = new TimeSpan(0, 3, 0),
                    SendTimeout = new TimeSpan(0, 3, 0),
                    MaxBufferPoolSize = 104857600,
                    MaxReceivedMessageSize = 104857600,
                    MaxBufferSize = 104857600
                };


                EndpointAddress endpointAddress = new EndpointAddress(WebServiceUrl);
                MonService = new CAdxWebServiceXmlCCClient(binding, endpointAddress);
                // The stored URL changes only after the client has been built without an
                // exception.
                _webServiceUrl = WebServiceUrl;

                Context.codeLang = language;
                Context.codeUser = user;
                Context.password = password;
                Context.poolAlias = alias;

            }
            catch
            {
                throw;
            }
        }

        public Object traiteRetour()
        {
            // Construction du JSON
            var divJson = JsonConvert.SerializeObject(Result);
            // Serializing Result and parsing it back gives a JSON token tree rather than the typed
            // object. If Result.messages is null, the List constructor on the next line throws.
            Resultjson = JsonConvert.DeserializeObject(divJson);
            lastMessages = new List<CAdxMessage>(Result.messages);
            return Resultjson;
        }

        public dynamic Exec(string NomWebService, string json)
        {
      
            // The json string is passed as the service input, and the reply replaces Result.
            Result = MonService.run(Context, NomWebService, json);

            return traiteRetour();
        }

        /// <summary>
        /// Any exception makes this return false, and the reply itself is discarded.
        /// </summary>
        public bool TestExec()
        {
            try
            {
                
                dynamic o = new
                {
                    TRADUC = 2,
                    I = 3,
                    Z = 0


                };
                Exec("QLFWSADDM", JsonConvert.SerializeObject(o));
            }
            catch
            {
                return false;
            }
            return true;
        }

        public Object Read(string NomWebService)
        {
            LastDataWebService = NomWebService;
            
            Result = MonService.read(Context, NomWebService, CleesParam.ToArray());
            // Clearing after each call means the next call starts with no keys. If read throws,
            // this line is skipped and the keys remain.
            CleesParam.Clear();

            return traiteRetour();
        }

        public dynamic ReadResult(string NomWebService)
        {
            // Parses the resultXml string of the converted reply, so for example a reply whose
            // resultXml is "{}" yields an empty object.
            return JsonConvert.DeserializeObject(((dynamic)Read(NomWebService)).resultXml.ToString());
        }

        public Object Liste(string NomWebService, int quantite)
        {
            string defaultLang = Context.codeLang;
            return Liste(NomWebService, quantite, defaultLang);
        }

        public Object Liste(string NomWebService, int quantite, string Lang)
        {
            // The language written here stays in Context for every later call, not just this
            // query.
            Context.codeLang = Lang;
            // quantite is passed as the record limit of the query.
            Result = MonService.query(Context, NomWebService, CleesParam.ToArray(), quantite);
            CleesParam.Clear();
            return traiteRetour();
        }

        public dynamic ListeResult(string NomWebService, int quantite)
        {
            return JsonConvert.DeserializeObject(((dynamic)Liste(NomWebService, quantite)).resultXml.ToString());
        }

        public dynamic ListeResult(string NomWebService, int quantite, string Lang)
        {
            return JsonConvert.DeserializeObject(((dynamic)Liste(NomWebService, quantite, Lang)).resultXml.ToString());
        }

        public bool testConnection()
        {
            // The TestExec outcome is ignored, and the clear drops any keys left by earlier failed
            // calls.
            TestExec();
            CleesParam.Clear();
            
            try
            {
                // If codeUser is null, ToUpper throws, and the catch below turns that into false.
                CleesParam.Add(new CAdxParamKeyValue() { key = "USR", value = Context.codeUser.ToUpper() });
                // A failed call returns false from the isConnected getter; only status 1 counts
                // as a valid user.
                return ((dynamic)Read("OAUS")).status == 1;
            }
            catch
            {
                return false;
            }
        }

    }
}
