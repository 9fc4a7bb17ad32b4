/*
 * Fetches the most recent QR-code reading for a device from a REST web service and hands it to COM
 * callers as a CLSCO_LETTURA object. GetLastQRCode first looks for an optional ProxyConfig.xml
 * beside the assembly and builds a web proxy from it. It then posts a JSON body holding the device
 * id, retrying up to ten times with a random pause between attempts. A 404 reply sets
 * QRCodeNotFound and stops the loop; a 200 reply is deserialized into getLastQRCodeResponseDTO and
 * copied field by field into a new CLSCO_LETTURA. The two IDispatch interfaces at the end are what
 * COM clients bind to.
 */
using System;
using System.Text;
using System.Runtime.Serialization.Json;
using System.Net;
using System.Runtime.Serialization;
using System.IO;
using System.Xml;
using System.Runtime.InteropServices;
using SolraDex.Alyante.Security;
using RestSharp;

namespace TORMEVEX
{
    /// <summary>
    /// Result object for COM clients; with ClassInterfaceType.None, late-bound callers reach only
    /// the members declared in _ICLSCO_LETTURA. Its properties mirror getLastQRCodeResponseDTO one
    /// to one and are filled only by GetLastQRCode.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class CLSCO_LETTURA : _ICLSCO_LETTURA
    {
        string _Id;
        public string Id
        {
            get { return this._Id; }
            set { this._Id = value; }
        }

        string _IdDevice;
        public string IdDevice
        {
            get { return this._IdDevice; }
            set { this._IdDevice = value; }
        }

        string _QRCodeDateGeneration;
        public string QRCodeDateGeneration
        {
            get { return this._QRCodeDateGeneration; }
            set { this._QRCodeDateGeneration = value; }
        }

        string _TimeStampAcquisition;
        public string TimeStampAcquisition
        {
            get { return this._TimeStampAcquisition; }
            set { this._TimeStampAcquisition = value; }
        }

        string _CountryCode;
        public string CountryCode
        {
            get { return this._CountryCode; }
            set { this._CountryCode = value; }
        }

        string _FiscalCode;
        public string FiscalCode
        {
            get { return this._FiscalCode; }
            set { this._FiscalCode = value; }
        }

        string _VatNumber;
        public string VatNumber
        {
            get { return this._VatNumber; }
            set { this._VatNumber = value; }
        }

        string _BusinessName;
        public string BusinessName
        {
            get { return this._BusinessName; }
            set { this._BusinessName = value; }
        }

        string _Province;
        public string Province
        {
            get { return this._Province; }
            set { this._Province = value; }
        }

        string _Cap;
        public string Cap
        {
            get { return this._Cap; }
            set { this._Cap = value; }
        }

        string _Municipality;
        public string Municipality
        {
            get { return this._Municipality; }
            set { this._Municipality = value; }
        }

        string _Address;
        public string Address
        {
            get { return this._Address; }
            set { this._Address = value; }
        }

        string _Nation;
        public string Nation
        {
            get { return this._Nation; }
            set { this._Nation = value; }
        }

        string _SDICode;
        public string SDICode
        {
            get { return this._SDICode; }
            set { this._SDICode = value; }
        }

        string _PECMailAddress;
        public string PECMailAddress
        {
            get { return this._PECMailAddress; }
            set { this._PECMailAddress = value; }
        }

        /// <summary>
        /// The only non-string member, so when the reply omits it the value stays false rather than
        /// null.
        /// </summary>
        bool _SentToClient;
        public bool SentToClient
        {
            get { return this._SentToClient; }
            set { this._SentToClient = value; }
        }
    }

    /// <summary>
    /// COM entry point for the lookup; it keeps no state between calls, so every call to
    /// GetLastQRCode builds its own proxy, client and request.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class CLSCO_QRCODEADE : _ICLSCO_QRCODEADE
    {
        public CLSCO_QRCODEADE()
        {
            // ServicePointManager.SecurityProtocol is process-wide, so creating any instance
            // changes the allowed TLS versions for every outgoing connection in the host process,
            // not just this class's requests.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
        }

        /// <summary>
        /// Throws FormatException when the input is not valid Base64; the decoded bytes are read as
        /// UTF-8 text.
        /// </summary>
        private string DecodeBase64(string value)
        {
            byte[] data = Convert.FromBase64String(value);
            return Encoding.UTF8.GetString(data, 0, data.Length);
        }

        /// <summary>
        /// The first attempt runs at once; later attempts sleep 100 to 900 ms, since Next(1, 10)
        /// excludes 10. For example, on attempt 3 a draw of 4 gives a 400 ms pause.
        /// </summary>
        private static void RitardoRandom(int numTentativo)
        {
            if (numTentativo > 1)
            {
                Random r = new Random();
                System.Threading.Thread.Sleep(r.Next(1, 10) * 100);
            }
        }

        /// <summary>
        /// Both ref arguments are outputs: QRCodeNotFound is reset to false on entry, and lettura
        /// is replaced only after a 200 reply, so on a 404 the caller's object is left as passed
        /// in. After ten replies that are neither 200 nor 404, an exception is thrown instead.
        /// </summary>
        public void GetLastQRCode(string IdDevice, ref bool QRCodeNotFound, ref CLSCO_LETTURA lettura)
        {
            QRCodeNotFound = false;

            WebProxy webProxy = null;
            string pathFRAMEWORK = Path.GetDirectoryName(this.GetType().Assembly.Location);
            // Replace is case-sensitive and changes every "COMMON" in the folder path, so the
            // config is read from a FRAMEWORK folder when the assembly sits under a COMMON one.
            pathFRAMEWORK = pathFRAMEWORK.Replace("COMMON", "FRAMEWORK");
            string fileName = Path.Combine(pathFRAMEWORK, "ProxyConfig.xml");

            // Without the file, webProxy stays null and the client connects without a proxy.
            if (File.Exists(fileName))
            {
                string textXML = File.ReadAllText(fileName);
                XmlDocument xmlDoc = new XmlDocument();
                xmlDoc.LoadXml(textXML);

                // The type node must exist. When it names one of the HTTP proxy types, the url,
                // port, user and pwd nodes must exist too, because InnerText is read straight from
                // each SelectSingleNode result.
                string type = xmlDoc.SelectSingleNode("proxyconfig/type").InnerText;
                // Any other type value leaves webProxy null.
                if (type == "CURLPROXY_HTTP" || type == "CURLPROXY_HTTP_1_0" || type == "CURLPROXY_HTTPS")
                {
                    string url = xmlDoc.SelectSingleNode("proxyconfig/url").InnerText;
                    if (!String.IsNullOrEmpty(url))
                        url = url.Replace("http://", "").Replace("https://", "");
                    string port = xmlDoc.SelectSingleNode("proxyconfig/port").InnerText;
                    string user = xmlDoc.SelectSingleNode("proxyconfig/user").InnerText;
                    string pwd = xmlDoc.SelectSingleNode("proxyconfig/pwd").InnerText;
                    // An empty port falls back to 80; a non-numeric port makes int.Parse throw
                    // FormatException.
                    webProxy = new WebProxy(url, string.IsNullOrEmpty(port) ? 80 : int.Parse(port));
                    // Credentials are attached only when both user and pwd are non-empty. The
                    // stored password is Base64-decoded first and then passed through
                    // PasswordStorage.XORDecrypt.
                    if (!string.IsNullOrEmpty(user) && !string.IsNullOrEmpty(pwd))
                    {
                        pwd = DecodeBase64(pwd);
                        PasswordStorage passwordStorage = new PasswordStorage();
                        webProxy.Credentials = new NetworkCredential(user, passwordStorage.XORDecrypt(pwd));
                    }
                }
            }

            // Creazione client Rest
            string token = "YOUR_APP_TOKEN";
            // The environment variable, when set, overrides the built-in service address.
            string webApiUri = Environment.GetEnvironmentVariable("TORMEVEX_INVOICEQR_URI") ?? "https://invoiceqr.example/invoiceqrserver";

            var client = new RestClient(webApiUri);
            client.Proxy = webProxy;
            // Default headers are added once and sent again on every Execute in the retry loop
            // below.
            client.AddDefaultHeader("Content-Type", "application/json");
            client.AddDefaultHeader("AppToken", token);

            // Costruzione richiesta ad alto livello
            var resource = "/QRCodeADE__getLastQRCode";
            // The request is built once and reused unchanged for every attempt.
            var request = new RestRequest(resource, Method.POST);
            getLastQRCodeRequestDTO oRequestDTO = new getLastQRCodeRequestDTO();
            oRequestDTO.IdDevice = IdDevice;
            request.AddJsonBody(oRequestDTO);

            int counter = 0;
            bool ok = false;
            IRestResponse restResponse = null;
            // The loop ends on the first 200, on a 404, or after the tenth attempt.
            while (!ok && counter < 10 && !QRCodeNotFound)
            {
                counter++;

                RitardoRandom(counter);

                // Esecuzione della richiesta
                restResponse = client.Execute(request);
                // A 404 is treated as "no QR code for this device": the loop stops without an
                // exception and without touching lettura.
                if (restResponse.StatusCode == HttpStatusCode.NotFound)
                {
                    QRCodeNotFound = true;
                }
                else
                {
                    // Any status other than 200 or 404 is retried; only the tenth such reply
                    // throws, with the status and RestSharp's ErrorMessage in the text.
                    if (restResponse.StatusCode != HttpStatusCode.OK)
                    {
                        if (counter >= 10)
                        {
                            // Errore
                            string err = String.Format("Errore nella richiesta: '{0}' => {1}", restResponse.StatusCode, restResponse.ErrorMessage);
                            throw new Exception(err);
                        }
                    }
                    else
                        ok = true;
                }
            }
            // Reaching this point with ok false means the loop ended on a 404, since ten failures
            // would already have thrown.
            if (ok)
            {
                // Recupero la risposta in un oggetto
                var byteArray = Encoding.Unicode.GetBytes(restResponse.Content);
                var stream = new MemoryStream(byteArray);
                var ser = new DataContractJsonSerializer(typeof(getLastQRCodeResponseDTO));
                // JSON keys must match the DataMember property names exactly; members missing from
                // the reply leave strings null and SentToClient false.
                getLastQRCodeResponseDTO oRestResponse = (getLastQRCodeResponseDTO)ser.ReadObject(stream);

                // A fresh object is filled and assigned to lettura only after every field is
                // copied, so the caller never receives a partly filled result.
                CLSCO_LETTURA letturaReturned = new CLSCO_LETTURA();
                letturaReturned.Id = oRestResponse.Id;
                letturaReturned.IdDevice = oRestResponse.IdDevice;
                letturaReturned.QRCodeDateGeneration = oRestResponse.QRCodeDateGeneration;
                letturaReturned.TimeStampAcquisition = oRestResponse.TimeStampAcquisition;
                letturaReturned.CountryCode = oRestResponse.CountryCode;
                letturaReturned.FiscalCode = oRestResponse.FiscalCode;
                letturaReturned.VatNumber = oRestResponse.VatNumber;
                letturaReturned.BusinessName = oRestResponse.BusinessName; 
                letturaReturned.Province = oRestResponse.Province; 
                letturaReturned.Cap = oRestResponse.Cap; 
                letturaReturned.Municipality = oRestResponse.Municipality; 
                letturaReturned.Address = oRestResponse.Address; 
                letturaReturned.Nation = oRestResponse.Nation; 
                letturaReturned.SDICode = oRestResponse.SDICode; 
                letturaReturned.PECMailAddress = oRestResponse.PECMailAddress;
                letturaReturned.SentToClient = oRestResponse.SentToClient;
                lettura = letturaReturned;
            }
        }
    }

    /// <summary>
    /// POST body for the lookup; its single IdDevice member carries the device id passed to
    /// GetLastQRCode.
    /// </summary>
    [DataContract]
    public class getLastQRCodeRequestDTO
    {
        string _IdDevice;
        [DataMember]
        public string IdDevice
        {
            get { return this._IdDevice; }
            set { this._IdDevice = value; }
        }
    }

    /// <summary>
    /// Internal shape of the service reply; it is never exposed to COM and exists only to be copied
    /// into CLSCO_LETTURA.
    /// </summary>
    [DataContract]
    class getLastQRCodeResponseDTO
    {
        string _Id;
        [DataMember]
        public string Id
        {
            get { return this._Id; }
            set { this._Id = value; }
        }

        string _IdDevice;
        [DataMember]
        public string IdDevice
        {
            get { return this._IdDevice; }
            set { this._IdDevice = value; }
        }

        string _QRCodeDateGeneration;
        [DataMember]
        public string QRCodeDateGeneration
        {
            get { return this._QRCodeDateGeneration; }
            set { this._QRCodeDateGeneration = value; }
        }

        string _TimeStampAcquisition;
        [DataMember]
        public string TimeStampAcquisition
        {
            get { return this._TimeStampAcquisition; }
            set { this._TimeStampAcquisition = value; }
        }

        string _CountryCode;
        [DataMember]
        public string CountryCode
        {
            get { return this._CountryCode; }
            set { this._CountryCode = value; }
        }

        string _FiscalCode;
        [DataMember]
        public string FiscalCode
        {
            get { return this._FiscalCode; }
            set { this._FiscalCode = value; }
        }

        string _VatNumber;
        [DataMember]
        public string VatNumber
        {
            get { return this._VatNumber; }
            set { this._VatNumber = value; }
        }

        string _BusinessName;
        [DataMember]
        public string BusinessName
        {
            get { return this._BusinessName; }
            set { this._BusinessName = value; }
        }

        string _Province;
        [DataMember]
        public string Province
        {
            get { return this._Province; }
            set { this._Province = value; }
        }

        string _Cap;
        [DataMember]
        public string Cap
        {
            get { return this._Cap; }
            set { this._Cap = value; }
        }

        string _Municipality;
        [DataMember]
        public string Municipality
        {
            get { return this._Municipality; }
            set { this._Municipality = value; }
        }

        string _Address;
        [DataMember]
        public string Address
        {
            get { return this._Address; }
            set { this._Address = value; }
        }

        string _Nation;
        [DataMember]
        public string Nation
        {
            get { return this._Nation; }
            set { this._Nation = value; }
        }

        string _SDICode;
        [DataMember]
        public string SDICode
        {
            get { return this._SDICode; }
            set { this._SDICode = value; }
        }

        string _PECMailAddress;
        [DataMember]
        public string PECMailAddress
        {
            get { return this._PECMailAddress; }
            set { this._PECMailAddress = value; }
        }

        bool _SentToClient;
        [DataMember]
        public bool SentToClient
        {
            get { return this._SentToClient; }
            set { this._SentToClient = value; }
        }
    }

    /// <summary>
    /// Late-bound COM view of the reading; its property list has to stay in step with
    /// CLSCO_LETTURA, which implements it, for clients to see each field.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICLSCO_LETTURA
    {
        string Id { get; set; }
        string IdDevice { get; set; }
        string QRCodeDateGeneration { get; set; }
        string TimeStampAcquisition { get; set; }
        string CountryCode { get; set; }
        string FiscalCode { get; set; }
        string VatNumber { get; set; }
        string BusinessName { get; set; }
        string Province { get; set; }
        string Cap { get; set; }
        string Municipality { get; set; }
        string Address { get; set; }
        string Nation { get; set; }
        string SDICode { get; set; }
        string PECMailAddress { get; set; }
        bool SentToClient { get; set; }
    }

    /// <summary>
    /// COM view of the lookup class; the two ref parameters act as by-reference outputs to the
    /// calling COM client.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICLSCO_QRCODEADE
    {
        void GetLastQRCode(string IdDevice, ref bool QRCodeNotFound, ref CLSCO_LETTURA lettura);
    }
}
