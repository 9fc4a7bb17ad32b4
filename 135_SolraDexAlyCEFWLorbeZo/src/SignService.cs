/*
 * Turns the ISignService calls into AlbenixSignRestClient requests. The SignSync overloads read a
 * file into base64, fill a SyncSignatureRequest from arguments or configured fallbacks, and return
 * the hub id the server assigns. The query methods fetch the document by hub id and pick out one
 * field. Login must run first, because the bearer token it obtains lives inside the cached client
 * and every later request sends it.
 */
using System;
using System.IO;
using System.Linq;
using System.Collections.Generic;

using SolraDex.Alyante.Security;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.FW_LorbeZo.Requests;
using SolraDex.AlyCE.FW_LorbeZo.Models;
using SolraDex.AlyCE.FW_LorbeZo.Responses;
using SolraDex.AlyCE.FW_LorbeZo.Exceptions;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    /// <summary>
    /// Implements ISignService on top of one lazily created AlbenixSignRestClient. Defaults for
    /// signer, owner and transmitter come from the configuration.
    /// </summary>
    internal class SignService : ISignService
    {
        /// <summary>
        /// Static logger shared by every SignService.
        /// </summary>
        public static ILogManager _logger = FrameworkServices.Logger;
        private AlbenixServiceConf _configuration;
        /// <summary>
        /// Set only by the session constructor, which also derives the configuration from it.
        /// </summary>
        private ISession _session;
        /// <summary>
        /// The cached client keeps the token from Login for all later calls made through this
        /// service.
        /// </summary>
        private AlbenixSignRestClient _albenixSignRestClient = null;

        public SignService(AlbenixServiceConf conf)
        {
            this._configuration = conf;
        }

        public SignService(ISession session)
        {
            this._session = session;
            this._configuration = new AlbenixServiceConf(session);
        }

        // Retrieve Rest Client
        private AlbenixSignRestClient albenixSignRestClient
        {
            get
            {
                if (this._albenixSignRestClient != null)
                {
                    _logger.Debug("Get _albenixSignRestClient from chache");
                    return this._albenixSignRestClient;
                }
                try
                {
                    _logger.Debug("Get new _albenixSignRestClient");
                    // Constructing the client sends no request, so this catch only logs
                    // construction errors and rethrows them unchanged.
                    _albenixSignRestClient = new AlbenixSignRestClient(_configuration);
                    return this._albenixSignRestClient;
                }
                catch (Exception e)
                {
                    _logger.Error(e);
                    throw;
                }
            }
        }

        // Login with Session or Factory Configuration data
        public void Login()
        {
            // Credentials come from the configuration; the returned token is not needed here
            // because the client already stores it.
            albenixSignRestClient.Auth(this._configuration.UserName, this._configuration.Password);
        }

        // Login with username and password
        public void Login(string username, string password)
        {
            albenixSignRestClient.Auth(username, password);
        }

        public string SignCades(string filePath, Dictionary<string, string> metaDataCCT, Owner documentOwner, Signer documentSigner, String transmitterId, bool autoSendCCT = false)
        {
            // documentType and the document metadata are passed as null, so the type can only come
            // from the "TipoDocumento" key in metaDataCCT.
            return SignSync("cades", filePath, null, null, metaDataCCT, documentOwner, documentSigner, transmitterId, autoSendCCT);
        }

        public string SignPades(string filePath, Dictionary<string, string> metaDataCCT, Owner documentOwner, Signer documentSigner, String transmitterId, bool autoSendCCT = false)
        {
            return SignSync("pades", filePath, null, null, metaDataCCT, documentOwner, documentSigner, transmitterId, autoSendCCT);
        }

        public string SignSync(string signatureMode, string filePath, string documentType,
            Dictionary<string, string> metaDataDoc, Dictionary<string, string> metaDataCCT, Owner documentOwner, Signer documentSigner, string transmitterId, bool autoSendCCT = false)
        {
            // Check if file exists and then read file buffer
            if (!File.Exists(filePath)) throw new FileNotFoundException(filePath);
            // The whole file is read into memory and sent inline as base64, so a large file is
            // held twice, once as bytes and once as text.
            var base64Content = Convert.ToBase64String(File.ReadAllBytes(filePath));
            // Only the file name, not the path, is sent, with each parenthesis turned into an
            // underscore; e.g. "docs/report (1).pdf" becomes "report _1_.pdf".
            String base64FileName = Path.GetFileName(filePath).Replace('(', '_').Replace(')', '_');
            return SignSync(signatureMode, base64FileName, base64Content, documentType, metaDataDoc, metaDataCCT, documentOwner, documentSigner, transmitterId, autoSendCCT);
        }

        public string SignSync(string signatureMode, string fileName, string base64Content, string documentType,
            Dictionary<string, string> metaDataDoc, Dictionary<string, string> metaDataCCT, Owner documentOwner, Signer documentSigner, string transmitterId, bool autoSendCCT = false)
        {

            // Base signer
            CryptoApplianceSigner applSigner = new CryptoApplianceSigner();

            // A given signer replaces the configured one entirely: its null fields stay empty and
            // are not filled from the configuration. canEmailBeSentAgain is copied only when true,
            // so false keeps the value CryptoApplianceSigner starts with.
            if (documentSigner != null)
            {
                if (documentSigner.email != null) applSigner.email = documentSigner.email;
                if (documentSigner.firstName != null) applSigner.firstName = documentSigner.firstName;
                if (documentSigner.lastName != null) applSigner.lastName = documentSigner.lastName;
                if (documentSigner.fiscalCode != null) applSigner.fiscalCode = documentSigner.fiscalCode;
                if (documentSigner.pin != null) applSigner.pin = documentSigner.pin;
                if (documentSigner.mobile != null) applSigner.mobile = documentSigner.mobile;
                if (documentSigner.canEmailBeSentAgain) applSigner.canEmailBeSentAgain = documentSigner.canEmailBeSentAgain;
            }
            else if (this._configuration.DocumentSigner != null)
            {
                if (this._configuration.DocumentSigner.email != null) applSigner.email = this._configuration.DocumentSigner.email;
                if (this._configuration.DocumentSigner.firstName != null) applSigner.firstName = this._configuration.DocumentSigner.firstName;
                if (this._configuration.DocumentSigner.lastName != null) applSigner.lastName = this._configuration.DocumentSigner.lastName;
                if (this._configuration.DocumentSigner.fiscalCode != null) applSigner.fiscalCode = this._configuration.DocumentSigner.fiscalCode;
                if (this._configuration.DocumentSigner.pin != null) applSigner.pin = this._configuration.DocumentSigner.pin;
                if (this._configuration.DocumentSigner.mobile != null) applSigner.mobile = this._configuration.DocumentSigner.mobile;
                if (this._configuration.DocumentSigner.canEmailBeSentAgain) applSigner.canEmailBeSentAgain = this._configuration.DocumentSigner.canEmailBeSentAgain;
            }

            //signatureMode: "cades", "pades"
            SyncSignatureRequest wsParams = new SyncSignatureRequest();
            wsParams.autoSendCCT = autoSendCCT;
            wsParams.fileName = fileName;
            wsParams.fileContent = base64Content;
            wsParams.signatureMode = signatureMode;
            wsParams.signer = applSigner;
            // A blank or whitespace documentType is left unset so the TipoDocumento fallback below
            // can apply.
            if (!string.IsNullOrWhiteSpace(documentType)) wsParams.documentType = documentType;
            // transmitterId falls back to the configured value; if both are blank the field is not
            // set.
            if (!string.IsNullOrWhiteSpace(transmitterId)) wsParams.transmitterId = transmitterId;
            else if (!string.IsNullOrWhiteSpace(this._configuration.TransmitterId)) wsParams.transmitterId = this._configuration.TransmitterId;

            if (documentOwner != null) wsParams.owner = documentOwner;
            else if (this._configuration.DocumentOwner != null) wsParams.owner = this._configuration.DocumentOwner;
            wsParams.withoutFile = true;

            // MetaData is attached only when at least one dictionary is given; e.g. metaDataCCT
            // {TipoDocumento: "FAT"} with no documentType sets documentType to "FAT".
            if (metaDataCCT != null || metaDataDoc != null)
            {
                MetaData meta = new MetaData();
                if (metaDataCCT != null) meta.cct = metaDataCCT;
                if (metaDataDoc != null) meta.document = metaDataDoc;
                wsParams.metadata = meta;

                if (metaDataCCT != null && metaDataCCT.ContainsKey("TipoDocumento") && string.IsNullOrEmpty(wsParams.documentType))
                    wsParams.documentType = metaDataCCT["TipoDocumento"];
            }

            // Only the hubId of the response is returned; every query method here takes it as its
            // key.
            return albenixSignRestClient.SyncSignature(wsParams).hubId;

        }

        public SyncSignatureResponse SyncSignature(SyncSignatureRequest wsParams)
        {
            return albenixSignRestClient.SyncSignature(wsParams);
        }

        public List<String> GetSignatureTypes()
        {
            return albenixSignRestClient.GetSignatureTypes();
        }

        public List<String> GetDocumentStatuses()
        {
            return albenixSignRestClient.GetDocumentStatuses();
        }

        public List<KeyValuePair<String, String>> GetDocumentTypes(bool inUse = false)
        {
            return albenixSignRestClient.GetDocumentTypes(inUse);
        }

        public string GetDocumentStatus(string hubid)
        {
            DocumentResponse ret = albenixSignRestClient.GetDocument(hubid);
            return ret.documentStatus.code;
        }

        public string DownloadDocument(string hubid, bool signed)
        {
            string txtRet = null;
            return txtRet = albenixSignRestClient.DownloadBase64Document(hubid, signed);
        }

        public bool IsDocumentSigned(string hubid)
        {
            Boolean retIsSigned = false;
            DocumentResponse ret = albenixSignRestClient.GetDocument(hubid);
            // Signed means that some entry in statusHistory, not only the current status, has the
            // exact, case-sensitive code "Firmato"; a null history gives false.
            if (ret.statusHistory != null)
            {
                foreach (Status status in ret.statusHistory)
                {
                    if (status.statusCode != null && status.statusCode.Equals("Firmato"))
                    {
                        retIsSigned = true;
                        break;
                    }
                }
            }
            return retIsSigned;
        }

        public string GetCctStatus(string hubid)
        {
            DocumentResponse ret = albenixSignRestClient.GetDocument(hubid);
            // Null when the document has no extStatus.
            return (ret.extStatus != null) ? ret.extStatus.statusCode : null;
        }

        public int GetCctId(string hubid)
        {
            DocumentResponse ret = albenixSignRestClient.GetDocument(hubid);
            // Any positive cctId is returned. Zero or less throws a plain Exception whose text
            // joins the current and external status; e.g. currentStatus "A" and extStatus "B" with
            // description "err" give "A. B. err", and the message is empty when both are null.
            if (ret.cctId > 0) return ret.cctId;
            else
            {
                string statusDesc = "";
                if (ret.currentStatus != null) statusDesc += string.Format("{0}. ", ret.currentStatus.statusCode);
                if (ret.extStatus != null) statusDesc += string.Format("{0}. {1}", ret.extStatus.statusCode, ret.extStatus.errorDescription);
                throw new Exception(statusDesc);
            }
        }

        public DocInfoResult GetDocumentInfo(string hubid)
        {
            return new DocInfoResult(albenixSignRestClient.GetDocument(hubid));
        }

        public string Sign(Dictionary<string, string> metadataCCT, Dictionary<string, string> metadataDocument)
        {
            return "";
        }

        public string SendToCCT(string hubid)
        {
            DocumentResponse ret = albenixSignRestClient.SendToCCT(hubid);
            // Returns the external status code of the document the CCT call sends back, or null
            // when it has none.
            return (ret.extStatus != null) ? ret.extStatus.statusCode : null;
        }
    }
}
