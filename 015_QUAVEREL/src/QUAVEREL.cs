/*
 * Wraps a set of REST services for COM callers. A login against the auth endpoint exchanges a
 * hashed password and a server nonce for a bearer token. That token is then used to look up a
 * company ID by tax code and to download invoice XML, while invoice XML is posted to a conversion
 * endpoint to get HTML or PDF back. Inizializza or InizializzaAsync must run first, because it
 * stores initParameters and token, which every remote call reads. A proxy read once from a file
 * next to the assembly is shared by all clients. Attachments are read from and appended to invoice
 * XML locally, without network calls.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.IO;
using System.Xml.Linq;
using System.Net;
using System.Text;
using System.Threading.Tasks;
using System.Security.Cryptography;
using System.Runtime.InteropServices;
using Newtonsoft.Json.Linq;
using RestSharp;
using Newtonsoft.Json;
using System.Xml;

// alyante - security authorization
using SolraDex.Alyante.Security;

namespace QUAVEREL
{
    /// <summary>
    /// Componente COM per utilizzare i servizi OnLine Vedi Fattura.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    // Show in regasm
    [ComVisible(true)]
    public class QUAVEREL : IQUAVEREL, IDisposable
    {

        /// <summary>
        /// Null until Inizializza runs. Each remote method dereferences it inside the try that
        /// builds its RestClient, so an early call gets that method's connection error text rather
        /// than an exception.
        /// </summary>
        private CInitParameters initParameters;
        private bool running;
        /// <summary>
        /// Stays empty until a login succeeds. GetAlbenixID and GetXML send it as a Bearer header;
        /// with no login they send just "Bearer ".
        /// </summary>
        private string token = "";

        /// <summary>
        /// Stays null unless ProxyConfig.xml yields a proxy; every RestClient here is handed this
        /// same instance.
        /// </summary>
        private WebProxy _proxy = null;
        /// <summary>
        /// Built lazily on first use from ProxyConfig.xml in the assembly's folder. A missing file,
        /// an unknown type or any read error leaves the result null or partly set, and the file is
        /// not read again for this instance.
        /// </summary>
        private WebProxy Proxy
        {
            get
            {
                if (!proxyConfigurato)
                {
                    // The flag is set before any reading, so a failed or absent configuration is
                    // tried once and not on every request.
                    proxyConfigurato = true;

                    string thisDirectory = Path.GetDirectoryName(GetType().Assembly.Location);
                    string path = Path.Combine(thisDirectory, "ProxyConfig.xml");
                    if (File.Exists(path))
                    {
                        try
                        {
                            XDocument doc = XDocument.Parse(File.ReadAllText(path));
                            string type = doc.Element("proxyconfig").Element("type").Value;
                            // Only these three type values build a proxy; any other value leaves
                            // _proxy null.
                            if (type == "CURLPROXY_HTTP" || type == "CURLPROXY_HTTP_1_0" || type == "CURLPROXY_HTTPS")
                            {
                                string url = doc.Element("proxyconfig").Element("url").Value;
                                if (!string.IsNullOrEmpty(url))
                                {
                                    url = url.Replace("http://","").Replace("https://","");
                                }
                                string port = doc.Element("proxyconfig").Element("port").Value;
                                string user = doc.Element("proxyconfig").Element("user").Value;
                                string pwd = doc.Element("proxyconfig").Element("pwd").Value;

                                // An empty port means 80. A non-numeric port makes int.Parse
                                // throw, which the catch below absorbs.
                                _proxy = new WebProxy(url, (string.IsNullOrEmpty(port) ? 80 : int.Parse(port)));

                                // Credentials are set only when both user and pwd are non-empty.
                                // The stored pwd is base64-decoded to text and then passed through
                                // PasswordStorage.XORDecrypt.
                                if (!string.IsNullOrEmpty(user) && !string.IsNullOrEmpty(pwd))
                                {
                                    pwd = DecodeBase64ToString(pwd);
                                    PasswordStorage passwordStorage = new PasswordStorage();
                                    _proxy.Credentials = new NetworkCredential(user, passwordStorage.XORDecrypt(pwd));
                                }
                            }
                        }
                        catch (Exception)
                        {
                            // A failure before the WebProxy is built returns null. A failure after
                            // it returns the proxy without credentials. A missing element throws
                            // NullReferenceException here.
                            return _proxy;
                        }
                    }
                }
                return _proxy;
            }
        }
        private bool proxyConfigurato = false;

        public bool Running
        {
            get
            {
                return running;
            }
            set
            {
                running = value;
            }
        }
        #region Constructors
        public QUAVEREL()
        {
            running = false;
            proxyConfigurato = false;
            // SecurityProtocol is a static, process-wide setting, so each new instance resets it
            // for all HTTP traffic in the process, not just this object's.
            ServicePointManager.SecurityProtocol
            = SecurityProtocolType.Tls
            | SecurityProtocolType.Tls11
            | SecurityProtocolType.Tls12;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Returns the base.id of the first registry item matching the tax code, or "" with errori
        /// set. The bearer token from the last login must be valid for the call to succeed.
        /// </summary>
        public string GetAlbenixID(string CFDitta, ref string errori)
        {
            RestClient client;

            try
            {
                client = new RestClient(initParameters.EndPointCompanyRegistry);
                client.Proxy = Proxy;
            }
            catch (Exception)
            {
                errori = string.Format("Errore di connessione all'end point company registry, controllare la configurazione");
                return "";
            }

            try
            {

                client.AddDefaultHeader("accept", "*/*");
                client.AddDefaultHeader("Authorization", "Bearer " + token.ToString());
                client.AddDefaultHeader("User-Agent", "TSEnteprise");
                client.AddDefaultHeader("X-App-Name", initParameters.XAppName);
                client.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
                client.AddDefaultHeader("Content-Type", "application/json");
                client.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);

                var request = new RestRequest("/v3/items", Method.GET);

                request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());

                // Only the first page of up to 20 matches is requested, and only its first item is
                // used.
                request.AddQueryParameter("fulltext.classifiers", "COMPANY");
                request.AddQueryParameter("identifier.taxId", CFDitta);
                request.AddQueryParameter("identifier.taxRegion", "IT");
                request.AddQueryParameter("packageType", "BASE");
                request.AddQueryParameter("pagination.itemsPerPage", "20");
                request.AddQueryParameter("pagination.pageNumber", "0");

                // The saved files are overwritten on each call; a write failure jumps to the catch
                // and fails the whole lookup.
                if (initParameters.SaveServiceRequests)
                {
                    SerializeRequest(request, client, "GetAlbenixIDRequest.xml");
                }

                var response = client.Execute(request);

                if (initParameters.SaveServiceRequests)
                {
                    SerializeResponse(response, client, "GetAlbenixIDResponse.xml");
                }

                // A non-OK status is turned into an exception so that it ends in the same catch,
                // giving errori the status and message and returning "".
                if (response.StatusCode != HttpStatusCode.OK)
                {
                    var messaggioErrore = string.Format("Errore nella richiesta: '{0}' => '{1}'", response.StatusCode, response.ErrorMessage);
                    throw new Exception(messaggioErrore);
                }

                var Content = response.Content; // Raw content as string
                var jsonFatture = JObject.Parse(Content);

                // Empty items, or a missing key along this path, throws, so "no company found"
                // also comes back as "" with errori set.
                return jsonFatture["items"][0]["item"]["base"]["id"].ToString();

            }
            catch (Exception e)
            {
                errori = e.Message;
                return "";
            }

        }

        /// <summary>
        /// Stores the parameters, then logs in synchronously. Unlike the other methods, errori
        /// receives the full exception text including the stack trace. A failed login leaves
        /// running and token at their previous values.
        /// </summary>
        public void Inizializza(CInitParameters _initParameters, ref string errori)
        {

            initParameters = _initParameters;

            try
            {
                Login();
            }
            catch (Exception xException)
            {
                errori = xException.ToString();
            }

            return;
        }

        /// <summary>
        /// The login runs on a pool thread and is awaited, so a failed login reaches errori as in
        /// Inizializza, and Running is set when it returns.
        /// </summary>
        public void InizializzaAsync(CInitParameters _initParameters, ref string errori)
        {

            initParameters = _initParameters;

            try
            {
                // The caller's thread blocks until the pool thread finishes.
                // GetAwaiter().GetResult() rethrows the original exception rather than an
                // AggregateException.
                Task.Run(() => LoginAsync()).GetAwaiter().GetResult();
            }
            catch (Exception xException)
            {
                errori = xException.ToString();
            }
        }

        /// <summary>
        /// Downloads one invoice in XML format by its hub ID and returns the raw response body. On
        /// failure it returns "" with errori set.
        /// </summary>
        public string GetXML(string companyID, string hubId, ref string errori)
        {
            RestClient client;

            try
            {
                client = new RestClient(initParameters.EndPointRead);
                client.Proxy = Proxy;
            }
            catch (Exception)
            {
                errori = string.Format("Errore di connessione all'end point lettura fatture, controllare la configurazione");
                return "";
            }
            try
            {

                client.AddDefaultHeader("accept", "*/*");
                client.AddDefaultHeader("Authorization", "Bearer " + token.ToString());
                client.AddDefaultHeader("User-Agent", "TSEnteprise");
                client.AddDefaultHeader("X-App-Name", initParameters.XAppName);
                client.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
                client.AddDefaultHeader("Content-Type", "application/json");
                client.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);

                // hubId goes into the path as given, with no escaping.
                var urlStr = string.Format("/v2/invoices/{0}/download", hubId);
                var request = new RestRequest(urlStr, Method.GET);

                request.RequestFormat = DataFormat.Json;

                request.AddHeader("X-Request-ID", Guid.NewGuid().ToString());

                request.AddQueryParameter("format", "XML");


                if (initParameters.SaveServiceRequests)
                {
                    SerializeRequest(request, client, "GetXMLRequest.xml");
                }

                // Up to 10 attempts; the loop stops at the first OK response.
                var attempt = 0;
                var operationCompleted = false;
                IRestResponse response = null;
                while (!operationCompleted && attempt < 10)
                {
                    attempt += 1;
                    // The first attempt runs at once; each retry first waits 100 to 900 ms.
                    RitardoRandom(attempt);
                    response = client.Execute(request);

                    if (response.StatusCode != HttpStatusCode.OK)
                    {
                        // Non-OK responses before the tenth attempt are discarded silently; only
                        // the tenth failure is reported, carrying that last status.
                        if (attempt >= 10)
                        {
                            var messaggioErrore = string.Format("Errore nella richiesta: '{0}' => '{1}'", response.StatusCode, response.ErrorMessage);
                            throw new Exception(messaggioErrore);
                            
                        }
                    }
                    else
                    {
                        operationCompleted = true;
                    }
                }

                // Reached only after an OK response, since the tenth failure throws, so only
                // successful responses are saved.
                if (initParameters.SaveServiceRequests)
                {
                    SerializeResponse(response, client, "GetXMLResponse.xml");
                }

                return response.Content; // Raw content as string

            }
            catch (Exception e)
            {
                errori = e.Message;
                return "";
            }

        }

        /// <summary>
        /// Returns the text of the first element named Numero in document order, matched only
        /// without a namespace. The result feeds the preview heading in GetHTML and GetPDF.
        /// </summary>
        public string getnumfattura(string xmlFattura)
        {
            string resultnumbersql = "";
            try
            {
                XElement root = XElement.Parse(xmlFattura);
                resultnumbersql = root.Descendants().FirstOrDefault(node => node.Name == "Numero").Value;

                return resultnumbersql;
            }
            catch (Exception e)
            {
                resultnumbersql = e.Message;
                return resultnumbersql;
            }
        }

        /// <summary>
        /// Posts the invoice XML to fpr2html and returns the decoded HTML in htmlFileContent. If a
        /// heading text results, it is spliced into the HTML. Errors go to errori, and
        /// htmlFileContent is then left unchanged.
        /// </summary>
        public void GetHTML(string xmlFattura, int formato, bool hideToolbar, ref string htmlFileContent, ref string errori, string dicituratestata = "")
        {
         RestClient client;

            try
            {
                client = new RestClient(initParameters.EndPointVediFattura);
                client.Proxy = Proxy;
            }
            catch (Exception)
            {
                errori = string.Format("Errore di connessione all'end point lettura fatture, controllare la configurazione");
                return;
            }
            try
            {
                string dicituranumerofattura = "";
                // HTML-encoded because the number is spliced into HTML below; GetPDF sends it raw
                // inside JSON.
                string numerofattura = WebUtility.HtmlEncode(getnumfattura(xmlFattura));
          // Example: number "12" and dicituratestata "Copia" give "Anteprima fattura 12 - Copia".
          // Number "12" with an empty or null dicituratestata gives "Anteprima fattura 12". An
          // empty number leaves only dicituratestata.
          if (numerofattura != "")
                    dicituranumerofattura = dicituratestata != "" && dicituratestata != null
                                          ? "Anteprima fattura " + numerofattura + " - " + dicituratestata
                                          : "Anteprima fattura " + numerofattura;
                else
                    dicituranumerofattura = dicituratestata;

                // This endpoint gets no Authorization or correlation headers, only the
                // X-ALBENIX-CALL marker, so it works without a login.
                client.AddDefaultHeader("Content-Type", "application/json");
                client.AddDefaultHeader("X-ALBENIX-CALL", "true");

                var endpoint = "fpr2html";
                var request = new RestRequest(endpoint, Method.POST);

                request.RequestFormat = DataFormat.Json;

                if (hideToolbar)
                {
                    request.AddQueryParameter("hidetoolbar", "true");
                }

                string htmlType = "";
                string div = "";
                // 0 asks for HTML and 1 for ADEHTML. Each also sets the opening div that marks
                // where the heading goes. Any other value leaves both strings empty.
                switch (formato)
                {
                    case 0:
                        htmlType = "HTML";
                        div = "<div id=\"fattura-elettronica\" class=\"page\">";
                        break;
                    case 1:
                        htmlType = "ADEHTML";
                        div = "<div id=\"fattura-elettronica\">";
                        break;
                }

                var mode = initParameters.ModoConversione ? "COMPLETA" : "SEMPLIFICATA";
                // The XML is UTF-8 encoded and then base64 encoded; b64 is the string "true", not
                // a JSON boolean.
                request.AddJsonBody(new { data = Convert.ToBase64String(Encoding.UTF8.GetBytes(xmlFattura)), type = htmlType, b64 = "true", mode });

                var response = client.Execute(request);

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    string messaggioErrore = string.Format("Errore nella richiesta>: '{0}' => '{1}'", response.StatusCode, response.ErrorMessage);
                    throw new Exception(messaggioErrore);
                }

                string content = response.Content; // Raw content as string
                JObject jsonObject = JObject.Parse(content);

                // The html field is base64 and is decoded with Encoding.Default, the process's
                // default text encoding, not with UTF-8.
                htmlFileContent = Encoding.Default.GetString(Convert.FromBase64String(jsonObject["html"].ToString()));

                if (dicituranumerofattura != "")
                {
                   // Every occurrence of the marker div becomes a page div followed by a heading
                   // div carrying the text. For formato 1 this also adds class page to the marker.
                   htmlFileContent = htmlFileContent.Replace(div
                                                            ,"<div id=" + "\"fattura-elettronica\"" + " class=" + "\"page\"" + ">"
                                                            + "<div id=" + "\"printerTS\"" + " style=" + "\"width: 800px; text-align: left; padding-bottom:13px\">"
                                                            + dicituranumerofattura + "</ div> ");
                }

            }
            catch (Exception e)
            {
                errori = e.Message;
            }
            
            return;
        }

        /// <summary>
        /// Same request as GetHTML but asks for a PDF. On success pdfFileContent receives a byte
        /// array boxed as object; on failure errori is set and pdfFileContent is left unchanged.
        /// </summary>
        public void GetPDF(string xmlFattura, int formato, ref object pdfFileContent, ref string errori, string dicituratestata = "" )
        {
        RestClient client;

            try
            {
                client = new RestClient(initParameters.EndPointVediFattura);
                client.Proxy = Proxy;
            }
            catch (Exception)
            {
                errori = string.Format("Errore di connessione all'end point lettura fatture, controllare la configurazione");
                return;
            }
            try
            {
                string dicituranumerofattura = "";
                // Not HTML-encoded here: the number travels as a JSON string and is rendered by
                // the service.
                string numerofattura = getnumfattura(xmlFattura);

                if (numerofattura != "")
                    dicituranumerofattura = dicituratestata != "" && dicituratestata != null 
                                          ? "Anteprima fattura " + numerofattura + " - " + dicituratestata
                                          : "Anteprima fattura " + numerofattura; 
                else
                    dicituranumerofattura = dicituratestata;

                client.AddDefaultHeader("Content-Type", "application/json");
                client.AddDefaultHeader("X-ALBENIX-CALL", "true");

                var endpoint = "fpr2html";
                var request = new RestRequest(endpoint, Method.POST);

                request.RequestFormat = DataFormat.Json;

                string htmlType = "";

                // 0 asks for SOURCEPDF and 1 for ADEPDF; any other value sends an empty type.
                switch (formato)
                {
                    case 0:
                        htmlType = "SOURCEPDF";
                        break;
                    case 1:
                        htmlType = "ADEPDF";
                        break;
                }

                var mode = initParameters.ModoConversione ? "COMPLETA" : "SEMPLIFICATA";
                // The heading is sent as the testata field for the service to render, rather than
                // spliced in afterwards as in GetHTML.
                request.AddJsonBody(new { data = Convert.ToBase64String(Encoding.UTF8.GetBytes(xmlFattura)), type = htmlType, b64 = "true", mode, testata = dicituranumerofattura});

                var response = client.Execute(request);

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    string messaggioErrore = string.Format("Errore nella richiesta>: '{0}' => '{1}'", response.StatusCode, response.ErrorMessage);
                    throw new Exception(messaggioErrore);
                }

                string content = response.Content; // Raw content as string
                JObject jsonObject = JObject.Parse(content);

                // The PDF bytes come back in the same html field, base64-encoded; they are decoded
                // straight to bytes, with no text decoding.
                pdfFileContent = Convert.FromBase64String(jsonObject["html"].ToString());

            }
            catch (Exception e)
            {
                errori = e.Message;
            }

            return;
        }

        /// <summary>
        /// Reads Allegati only under the first FatturaElettronicaBody, and only unprefixed
        /// elements. A missing FormatoAttachment (optional) is read as null; another missing
        /// element makes the whole call fail, leaving errori set and returning the attachments
        /// collected so far.
        /// </summary>
        public object GetAttachments(string xmlFattura, ref string errori)
        {
            // Created before the try so that the catch can still return whatever was added before
            // the failure.
            List<CAttachment> allegati = new List<CAttachment>();

            try
            {
                XElement root = XElement.Parse(xmlFattura);
                var nodeAllegati = root.Element("FatturaElettronicaBody").Elements().Where(el => el.Name == "Allegati");

                foreach (XElement el in nodeAllegati)
                {
                    allegati.Add(new CAttachment() 
                                               { NomeAttachment = el.Element("NomeAttachment").Value, 
                                                 FormatoAttachment = (string)el.Element("FormatoAttachment"), 
                                                 Attachment = el.Element("Attachment").Value});
                }

                // Returns a CAttachment[] boxed as object, so COM callers get an array; with no
                // Allegati it is empty.
                return allegati.ToArray(); ;
            }
            catch (Exception e)
            {
                errori = e.Message;
                return allegati.ToArray();
            }
        }

        /// <summary>
        /// Returns a new random GUID in the 36-character hyphenated form on each call.
        /// </summary>
        public string GetGUID()
        {
            return Guid.NewGuid().ToString();
        }

        public void Dispose()
        {
        }

        /// <summary>
        /// Appends the PDF as a new Allegati element to the invoice at xmlFileCompletePath and
        /// writes the result to a new temp file, whose path it returns. The source XML file is not
        /// modified. Nothing catches errors here, so load, lookup and file errors reach the caller
        /// as exceptions.
        /// </summary>
        public string EmbedPDF(ref string pdfFileName, ref string xmlFileCompletePath, ref string pdfFileCompletePath)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(xmlFileCompletePath);

            // Create a namespace manager
            XmlNamespaceManager nsmgr = new XmlNamespaceManager(doc.NameTable);
            // Add the namespace.  
            nsmgr.AddNamespace("p", "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2");

            // The root must be FatturaElettronica in the namespace bound to prefix p, with an
            // unprefixed FatturaElettronicaBody child. Otherwise node is null and AppendChild
            // below throws NullReferenceException.
            XmlNode node = doc.SelectSingleNode("/p:FatturaElettronica/FatturaElettronicaBody", nsmgr);

            // Created with no namespace, like the body's other children, so GetAttachments'
            // unqualified lookups can read it back.
            XmlNode newNode = doc.CreateElement("Allegati");

            XmlNode newNomeAttachment = newNode.AppendChild(doc.CreateElement("NomeAttachment"));
            newNomeAttachment.InnerText = pdfFileName;

            XmlNode newFormatoAttachment = newNode.AppendChild(doc.CreateElement("FormatoAttachment"));
            newFormatoAttachment.InnerText = "PDF";

            XmlNode newAttachment = newNode.AppendChild(doc.CreateElement("Attachment"));
            // The whole PDF is read into memory and stored as base64 text.
            newAttachment.InnerText = Convert.ToBase64String(System.IO.File.ReadAllBytes(pdfFileCompletePath));

            // Added after the body's existing children, so after any existing Allegati.
            node.AppendChild(newNode);

            // GetTempFileName creates an empty, uniquely named file in the temp folder. Nothing
            // here deletes it, so it lasts after the call.
            string tempFile = System.IO.Path.GetTempFileName();

            using (System.IO.TextWriter tw = new System.IO.StreamWriter(tempFile, false, System.Text.Encoding.UTF8))
            {
                doc.Save(tw);
            };
            return tempFile;
        }
        #endregion

        #region Private Methods

        /// <summary>
        /// Two-step login. The first request sends the user name and gets a nonce back. The second
        /// sends a hash built from the credentials and that nonce, and gets an accessToken. The
        /// token is stored in token for later calls, and running is set only after both steps
        /// succeed. Any failure throws for Inizializza to catch.
        /// </summary>
        private void Login()
        {
            RestClient client;

            try
            {
                client = new RestClient(initParameters.EndPointAuth);
                client.Proxy = Proxy;
            }
            catch (Exception)
            {

                // The original exception is replaced by a configuration message, which Inizializza
                // writes into errori.
                var messaggioErrore = string.Format("Errore di connessione all'end point di autorizzazione, controllare la configurazione");
                throw new Exception(messaggioErrore);
            }

            try
            {
                client.AddDefaultHeader("accept", "*/*");
                client.AddDefaultHeader("User-Agent", "TSEnteprise");
                client.AddDefaultHeader("X-App-Name", initParameters.XAppName);
                client.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
                client.AddDefaultHeader("Content-Type", "application/json");
                client.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
                // Added as a default header, so both login requests carry the same request ID.
                client.AddDefaultHeader("X-Request-ID", Guid.NewGuid().ToString());

                var request = new RestRequest("/v2/nonces", Method.POST);
                request.RequestFormat = DataFormat.Json;
                request.AddJsonBody(new { login = initParameters.UserName });

                var response = client.Execute(request);

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    var messaggioErrore = string.Format("Errore di accesso al servizio: codice '{0}', messaggio: {1}", response.StatusCode, response.ErrorMessage);
                    throw new Exception(messaggioErrore);
                }

                var content = response.Content; // Raw content as string
                var jsonConfig = JObject.Parse(content);

                // Example: user "User" and password "Pw" hash "userpw" to 64 hex characters. That
                // hex is followed by the nonce and hashed again, and only the outer hash is sent.
                // Both inputs are lowercased, so passwords that differ only in case give the same
                // hash.
                var passwordHash = getHashSha256(getHashSha256(initParameters.UserName.ToLower() + initParameters.Password.ToLower()) + jsonConfig["nonce"].ToString());

                var requestToken = new RestRequest("/v2/tokens", Method.POST);
                requestToken.RequestFormat = DataFormat.Json;
                requestToken.AddJsonBody(new { login = initParameters.UserName, password = passwordHash });

                var responseToken = client.Execute(requestToken);

                if (responseToken.StatusCode != HttpStatusCode.OK)
                {
                    var messaggioErrore = string.Format("Errore nella richiesta: '{0}' => {1}", responseToken.StatusCode, responseToken.ErrorMessage);
                    throw new Exception(messaggioErrore);
                }

                var contentToken = responseToken.Content; // Raw content as string
                var jsonDefinition = JObject.Parse(contentToken);

                // Overwrites any earlier token, so GetAlbenixID and GetXML use the newest one.
                token = jsonDefinition["accessToken"].ToString();

                running = true;

            }
            catch (Exception)
            {
                // A bare throw keeps the original stack trace for the caller's catch.
                throw;
            }

        }

        /// <summary>
        /// Same as Login, but it runs on a pool thread through InizializzaAsync.
        /// </summary>
        private void LoginAsync()
        {
            RestClient client;

            try
            {
                client = new RestClient(initParameters.EndPointAuth);
                client.Proxy = Proxy;
            }
            catch (Exception)
            {

                var messaggioErrore = string.Format("Errore di connessione all'end point di autorizzazione, controllare la configurazione");
                throw new Exception(messaggioErrore);
            }

            try
            {
                client.AddDefaultHeader("accept", "*/*");
                client.AddDefaultHeader("User-Agent", "TSEnteprise");
                client.AddDefaultHeader("X-App-Name", initParameters.XAppName);
                client.AddDefaultHeader("X-App-Version", initParameters.XAppVersion);
                client.AddDefaultHeader("Content-Type", "application/json");
                client.AddDefaultHeader("X-Correlation-ID", initParameters.XCorrelationID);
                client.AddDefaultHeader("X-Request-ID", Guid.NewGuid().ToString());

                var request = new RestRequest("/v2/nonces", Method.POST);
                request.RequestFormat = DataFormat.Json;
                request.AddJsonBody(new { login = initParameters.UserName });

                var response = client.Execute(request);

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    var messaggioErrore = string.Format("Errore di accesso al servizio: codice '{0}', messaggio: {1}", response.StatusCode, response.ErrorMessage);
                    throw new Exception(messaggioErrore);
                }

                var content = response.Content; // Raw content as string
                var jsonConfig = JObject.Parse(content);

                var passwordHash = getHashSha256(getHashSha256(initParameters.UserName.ToLower() + initParameters.Password.ToLower()) + jsonConfig["nonce"].ToString());

                var requestToken = new RestRequest("/v2/tokens", Method.POST);
                requestToken.RequestFormat = DataFormat.Json;
                requestToken.AddJsonBody(new { login = initParameters.UserName, password = passwordHash });

                var responseToken = client.Execute(requestToken);

                if (responseToken.StatusCode != HttpStatusCode.OK)
                {
                    var messaggioErrore = string.Format("Errore nella richiesta: '{0}' => {1}", responseToken.StatusCode, responseToken.ErrorMessage);
                    throw new Exception(messaggioErrore);
                }

                var contentToken = responseToken.Content; // Raw content as string
                var jsonDefinition = JObject.Parse(contentToken);

                // Written on the pool thread; InizializzaAsync blocks until the task completes, so
                // the token is in place when it returns.
                token = jsonDefinition["accessToken"].ToString();

                running = true;

            }
            catch (Exception)
            {
                throw;
            }

        }

        private static string getHashSha256(string text)
        {
            // ASCII encoding turns every non-ASCII character into '?', so credentials that differ
            // only in such characters produce the same hash.
            byte[] bytes = Encoding.ASCII.GetBytes(text);

            return CalculateSHA256(bytes);
        }

        /// <summary>
        /// Returns the SHA-256 of the bytes as 64 lowercase hex characters, two for each of the 32
        /// hash bytes.
        /// </summary>
        private static string CalculateSHA256(byte[] bytes)
        {
            SHA256Managed hashstring = new SHA256Managed();

            byte[] hash = hashstring.ComputeHash(bytes);

            string hashString = string.Empty;

            foreach (byte x in hash)
            {
                // {0:x2} pads to two lowercase digits: byte 10 becomes "0a" and byte 255 becomes
                // "ff".
                hashString += String.Format("{0:x2}", x);
            }

            return hashString;
        }

        /// <summary>
        /// Gives the backoff between GetXML attempts: none on attempt 1, then a random wait.
        /// </summary>
        private static void RitardoRandom(int numTentativo)
        {
            if (numTentativo > 1)
            {
                System.Random r = new System.Random();
                // Next(1, 10) returns 1 through 9, so the wait is 100 to 900 ms in steps of 100.
                System.Threading.Thread.Sleep(r.Next(1, 10) * 100);
            }
        }

        /// <summary>
        /// Writes the request's resource, parameters, method and built URI as JSON next to the
        /// assembly. It runs before Execute, so it shows the request as built at that point.
        /// </summary>
        private void SerializeRequest(RestRequest request, RestClient client, string fileName)
        {
            var asm = this.GetType().Assembly.Location;
            asm = Path.GetDirectoryName(asm);
            // The file name is joined with a backslash and overwritten on each call. A write error
            // propagates into the calling method's catch.
            asm = asm + @"\" + fileName;

            var requestToLog = new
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
                // This will generate the actual Uri used in the request
                uri = client.BuildUri(request),
            };

            // The JSON is written after a "Request: " prefix, so the file as a whole is not valid
            // JSON.
            var content = string.Format("Request: {0}" , JsonConvert.SerializeObject(requestToLog));

            System.IO.File.WriteAllText(asm, content);
        }

        private void SerializeResponse(IRestResponse response, RestClient client, string fileName)
        {
            var asm = this.GetType().Assembly.Location;
            asm = Path.GetDirectoryName(asm);
            asm = asm + @"\" + fileName;

            // Only the response body is saved, with no status code or headers.
            var responseToLog = response.Content;

            System.IO.File.WriteAllText(asm, responseToLog);
        }
        /// <summary>
        /// Converts a boxed byte array to base64; any other object type throws
        /// InvalidCastException.
        /// </summary>
        private void EncodeBinaryFileToBase64(ref object inBinaryFileContent, ref string outBase64String)
        {
            outBase64String = Convert.ToBase64String((byte[])inBinaryFileContent);
            return;
        }
        /// <summary>
        /// Decodes base64 into a byte array boxed as object; invalid base64 throws FormatException.
        /// </summary>
        private void DecodeBase64ToBinaryFile(string inBase64String, ref object outBinaryFileContent)
        {
            outBinaryFileContent = Convert.FromBase64String(inBase64String);
            return;
        }

        /// <summary>
        /// Decodes base64 text as UTF-8. Proxy uses it for the stored pwd, where a FormatException
        /// from bad input is absorbed by Proxy's catch.
        /// </summary>
        private string DecodeBase64ToString(string value)
        {
            byte[] data = System.Convert.FromBase64String(value);
            string decodedString = Encoding.UTF8.GetString(data, 0, data.Length);            

            return decodedString;
        }
        #endregion
    }
}
