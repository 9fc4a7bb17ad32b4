/*
 * Declares the signing operations offered to callers: logging in, submitting a file for
 * synchronous signature by path or as base64 content, reading lookup lists, and querying or
 * forwarding a document by its hub id. In the implementation shown, one REST client carries every
 * call, and the token obtained by Login is what the later calls send.
 */
using System.Collections.Generic;

using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.FW_LorbeZo.Requests;
using SolraDex.AlyCE.FW_LorbeZo.Responses;
using SolraDex.AlyCE.FW_LorbeZo.Models;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    public interface ISignService
    {
        SyncSignatureResponse SyncSignature(SyncSignatureRequest wsParams);
        void Login();
        void Login(string username, string password);
        List<string> GetSignatureTypes();
        List<string> GetDocumentStatuses();
        List<KeyValuePair<string, string>> GetDocumentTypes(bool inUse = false);
        string SignCades(string filePath, Dictionary<string, string> metaDataCCT, Owner documentOwner, Signer documentSigner, string transmitterId, bool autoSendCCT = false);
        string SignSync(string signatureMode, string filePath, string documentType, Dictionary<string, string> metaDataDoc, Dictionary<string, string> metaDataCCT, Owner documentOwner, Signer documentSigner, string transmitterId, bool autoSendCCT = false);
        string SignSync(string signatureMode, string fileName, string base64Content, string documentType, Dictionary<string, string> metaDataDoc, Dictionary<string, string> metaDataCCT, Owner documentOwner, Signer documentSigner, string transmitterId, bool autoSendCCT = false);

        /// <summary>
        /// Each hubid is the value returned by the SignCades or SignSync overloads.
        /// </summary>
        string GetDocumentStatus(string hubid);
        string DownloadDocument(string hubid, bool signed);
        bool IsDocumentSigned(string hubid);
        string SendToCCT(string hubid);
        string GetCctStatus(string hubid);
        /// <summary>
        /// The implementation shown throws instead of returning when the server's id is not
        /// positive.
        /// </summary>
        int GetCctId(string hubid);
        DocInfoResult GetDocumentInfo(string hubid);
    }
}
