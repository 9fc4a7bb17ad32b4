/*
 * Exposes to COM callers one operation that posts a simplified XML invoice to a REST endpoint and
 * returns the converted XML. Endpoint URL and debug logging options come from the ConfigXML
 * string, which is parsed again by each helper on every call. ConvertiFattura reads that
 * configuration and builds a RestSharp POST with a JSON body. It retries until it gets an HTTP 200
 * and then deserializes the reply. Failures never escape as exceptions; they come back as text in
 * the error ref parameter.
 */
using System;
using System.Net;
using System.IO;
using System.Text;
using RestSharp;
using RestSharp.Authenticators;
using RestSharp.Serializers;
using System.Security.Policy;
using System.Runtime.Serialization.Json;
using System.Security.Cryptography.X509Certificates;
using System.Net.Security;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;
using Newtonsoft.Json;
using System.Linq;

using System.Runtime.InteropServices;

namespace ZALRATRO
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class PELLATEC_B2B_FESEMPLIF : _ICLS_B2B_FESEMPLIF
    {
        string username = "";
        string password = "";
        bool writerequest = false;
        string PathRequest = "";
        bool writeresponse = false;
        string PathResponse = "";
        string configurationXML = "";

        public PELLATEC_B2B_FESEMPLIF()
        {
            // This setting is process-wide, so creating an instance changes the allowed TLS
            // versions for every ServicePointManager-based HTTP call in the AppDomain.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
        }

        public string Username
        {
            get
            {
                return this.username;
            }
            set
            {
                this.username = value;
            }
        }

        public string Password
        {
            get
            {
                return this.password;
            }
            set
            {
                this.password = value;
            }
        }

        public string ConfigXML
        {
            get
            {
                return this.configurationXML;
            }
            set
            {
                this.configurationXML = value;
            }
        }

        public bool WriteRequest
        {
            get
            {
                return this.writerequest;
            }
            set
            {
                writerequest = value;
            }
        }

        public bool WriteResponse
        {
            get
            {
                return this.writeresponse;
            }
            set
            {
                writeresponse = value;
            }
        }

        /// <summary>
        /// The first attempt runs at once; later attempts sleep a random 100 to 900 ms, because
        /// Next(1, 10) yields 1 to 9. For example, a 4 gives 400 ms.
        /// </summary>
        static void RitardoRandom(int numTentativo)
        {
            if (numTentativo > 1)
            {
                Random rnd = new Random();
                Thread.Sleep(rnd.Next(1, 10) * 100);
            }
        }

        /// <summary>
        /// Attributes are read by position, not name: the first is the endpoint name and the second
        /// its URL. With &lt;endpoint name="X" url="U"/&gt;, asking for "X" returns U; an unknown
        /// name gives "". ConfigXML must hold valid XML, or LoadXml throws.
        /// </summary>
        private string GetBaseUrl(string EndPointName)
        {
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.LoadXml(configurationXML);

            XmlNodeList attribList = xmlDoc.SelectNodes("config/endpoint");
            foreach (XmlNode node in attribList)
            {
                string name = node.Attributes[0].Value;
                string url = node.Attributes[1].Value;
                if (name == EndPointName)
                {
                    return url;
                }
            }
            return "";
        }

        /// <summary>
        /// Returns true as soon as any config/request node has a first attribute equal to "true",
        /// ignoring case. No such node gives false.
        /// </summary>
        private bool GetWriteRequest()
        {
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.LoadXml(configurationXML);

            XmlNodeList attribList = xmlDoc.SelectNodes("config/request");
            foreach (XmlNode node in attribList)
            {
                string writereq = node.Attributes[0].Value;
                if (writereq.ToLower() == "true")
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Uses the same match as GetWriteRequest and returns the second attribute of the first
        /// enabled request node. This keeps the flag and the path from the same node.
        /// </summary>
        private string GetPathRequest()
        {
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.LoadXml(configurationXML);

            XmlNodeList attribList = xmlDoc.SelectNodes("config/request");
            foreach (XmlNode node in attribList)
            {
                string writereq = node.Attributes[0].Value;
                string pathreq = node.Attributes[1].Value;
                if (writereq.ToLower() == "true")
                {
                    return pathreq;
                }
            }
            return "";
        }

        /// <summary>
        /// Mirrors GetWriteRequest for config/response nodes.
        /// </summary>
        private bool GetWriteResponse()
        {
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.LoadXml(configurationXML);

            XmlNodeList attribList = xmlDoc.SelectNodes("config/response");
            foreach (XmlNode node in attribList)
            {
                string writeresp = node.Attributes[0].Value;
                if (writeresp.ToLower() == "true")
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Returns the second attribute of the first response node whose first attribute is "true"
        /// ignoring case, or "" if there is none.
        /// </summary>
        private string GetPathResponse()
        {
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.LoadXml(configurationXML);

            XmlNodeList attribList = xmlDoc.SelectNodes("config/response");
            foreach (XmlNode node in attribList)
            {
                string writeresp = node.Attributes[0].Value;
                string pathresp = node.Attributes[1].Value;
                if (writeresp.ToLower() == "true")
                {
                    return pathresp;
                }
            }
            return "";
        }

        /// <summary>
        /// Logging is skipped without notice when PathRequest names no existing directory,
        /// including when it is "". The path is joined with a backslash unless it already ends with
        /// one.
        /// </summary>
        void SerializeRequest(RestRequest request, RestClient client, string fileName)
        {
            if (Directory.Exists(PathRequest))
            {
                string logFile = "";
                if (PathRequest.EndsWith("\\"))
                    logFile = PathRequest + fileName;
                else
                    logFile = PathRequest + "\\" + fileName;



                // BuildUri gives the full URL, base plus resource, so the log shows the exact
                // target.
                var req = new
                {
                    resource = request.Resource,
                    // Parameters are custom anonymous objects in order to have the parameter type as a nice string
                    // otherwise it will just show the enum value
                    parameters = request.Parameters.Select(parameter => new
                    {
                        name = parameter.Name,
                        value = parameter.Value,
                        type = parameter.Type.ToString()
                    }),
                    // ToString() here to have the method as a nice string otherwise it will just show the enum value
                    method = request.Method.ToString(),
                    uri = client.BuildUri(request),
                };

                // The file holds JSON whatever its extension, and each call overwrites the
                // previous log.
                string messageToLog = string.Format("{0}", JsonConvert.SerializeObject(req));
                File.WriteAllText(logFile, messageToLog);
            }
        }

        /// <summary>
        /// Writes only the raw response body, not the status or headers, under the same directory
        /// rule as SerializeRequest.
        /// </summary>
        void SerializeResponse(IRestResponse response, RestClient client, string fileName)
        {
            if (Directory.Exists(PathResponse))
            {
                string logFile = "";
                if (PathResponse.EndsWith("\\"))
                    logFile = PathResponse + fileName;
                else
                    logFile = PathResponse + "\\" + fileName;

                var content = response.Content;
                File.WriteAllText(logFile, content);
            }
        }

        /// <summary>
        /// On success xml_ordinaria gets the converted XML. On any failure it keeps its incoming
        /// value and error gets the exception message.
        /// </summary>
        public void ConvertiFattura(String xml_semplificata, ref String xml_ordinaria, ref String error)
        {
            try
            {
                // Cleared first so that an empty error after the call means success.
                error = "";

                string api = "B2B_SEMPLIFICATA";


                string baseUrl = GetBaseUrl(api);

                // The configuration overrides any WriteRequest or WriteResponse value a caller set
                // before this call.
                WriteRequest = GetWriteRequest();
                PathRequest = GetPathRequest();

                WriteResponse = GetWriteResponse();
                PathResponse = GetPathResponse();

                var client = new RestClient(baseUrl);
                // Basic authentication is added only when a username is set; otherwise the request
                // goes without credentials.
                if (!string.IsNullOrEmpty(username))
                {
                    client.Authenticator = new HttpBasicAuthenticator(username, password);
                }

                string requesturl = "/agyoes/VFSM10toVFPR12";

                var request = new RestRequest(requesturl, Method.POST);
                request.RequestFormat = DataFormat.Json;

                ConvertiFattura convertifattura = new ConvertiFattura();
                convertifattura.xml = xml_semplificata;

                // The body is the JSON object {"xml": "..."} carrying the simplified invoice as a
                // string.
                request.AddParameter("application/json", JsonConvert.SerializeObject(convertifattura), ParameterType.RequestBody);


                //scrivo json della request in un file per debug
                if (WriteRequest)
                {
                    SerializeRequest(request, client, "request_convertifattura.xml");
                }

                int numRetry = 0;
                bool risultatoRilevato = false;
                IRestResponse response = null;

                // Allows up to 10 attempts. The same request object is sent each time, and any
                // non-200 status, including a transport failure, leads to another try.
                while (risultatoRilevato == false && numRetry < 10)
                {
                    numRetry++;
                    RitardoRandom(numRetry);
                    response = client.Execute(request);

                    if (WriteResponse)
                    {
                        // Written after each attempt into the same file, so only the last response
                        // remains.
                        SerializeResponse(response, client, "response_convertifattura.xml");
                    }

                    if (response.StatusCode != HttpStatusCode.OK)
                    {
                        // Only the tenth failure throws, with the status and RestSharp's error
                        // message. The catch below turns that exception into the error text.
                        if (numRetry >= 10)
                        {
                            string msg_err_conn = string.Format("Errore in fase di conversione: '{0}' => {1}", response.StatusCode, response.ErrorMessage);
                            throw new Exception(msg_err_conn);
                        }
                    }
                    else
                    {
                        risultatoRilevato = true;
                    }

                }

                var content = response.Content;

                // The content is encoded as UTF-16 bytes, an encoding DataContractJsonSerializer
                // can read, and only the xml member of the reply is bound.
                MemoryStream stream = new MemoryStream(Encoding.Unicode.GetBytes(content));
                DataContractJsonSerializer ser = new DataContractJsonSerializer(typeof(ConvertiFatturaResponse));
                ConvertiFatturaResponse result = (ConvertiFatturaResponse)ser.ReadObject(stream);

                xml_ordinaria = result.xml;
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
        }

    }

    /// <summary>
    /// IDispatch-only means clients call these members by late binding. The ref parameters of
    /// ConvertiFattura carry both results back to the caller.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICLS_B2B_FESEMPLIF
    {
        string Username { get; set; }
        string Password { get; set; }
        string ConfigXML { get; set; }
        bool WriteRequest { get; set; }
        bool WriteResponse { get; set; }
        void ConvertiFattura(String xml_semplificata, ref String xml_ordinaria, ref String error);

    }
}
