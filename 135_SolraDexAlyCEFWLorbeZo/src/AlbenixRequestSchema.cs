/*
 * Request bodies for the signature service: AsyncSignatureRequest sends a list of IdSignSigner
 * with placements, SyncSignatureRequest sends one CryptoApplianceSigner plus a withoutFile flag,
 * and StartJobRequest sends a hubId with a pin. NoncesRequest and TokensRequest, placed in the
 * Models namespace, carry the authentication inputs: an id, and an id with a digest.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.FW_LorbeZo.Requests
{

    public class AsyncSignatureRequest
    {
        public bool autoSendCCT { get; set; }
        public string batchId { get; set; }
        public bool commonSign { get; set; }
        public string documentType { get; set; }
        public string expiryDate { get; set; }
        public string fileContent { get; set; }
        public string fileName { get; set; }
        public string mainSignerId { get; set; }
        public MetaData metadata { get; set; }
        public Owner owner { get; set; }
        public string signatureMode { get; set; }
        /// <summary>
        /// Not initialized, so signers stays null until a caller assigns a list.
        /// </summary>
        public List<IdSignSigner> signers { get; set; }
        public string transmitterId { get; set; }
        /// <summary>
        /// An int, so an unset year holds 0 rather than null, unlike the nullable year of
        /// DocumentResponse.
        /// </summary>
        public int year { get; set; }
    }

    public class SyncSignatureRequest
    {

        public bool autoSendCCT { get; set; }

        public string batchId { get; set; }

        public string documentType { get; set; }

        public string fileContent { get; set; }

        public string fileName { get; set; }

        public string mainSignerId { get; set; }

        public MetaData metadata { get; set; }

        public Owner owner { get; set; }

        public string signatureMode { get; set; }

        public CryptoApplianceSigner signer { get; set; }

        public string transmitterId { get; set; }

        public bool withoutFile { get; set; }
    }

    public class StartJobRequest
    {

        public string hubId { get; set; }

        public string pin { get; set; }
    }

}

namespace SolraDex.AlyCE.FW_LorbeZo.Models
{
    public class NoncesRequest
    {
        public string id { get; set; }
    }

    public class TokensRequest
    {
        public string id { get; set; }
        public string digest { get; set; }
    }
}
