/*
 * Reply shapes read back from the signature service. Both signing replies return a hubId and a
 * url; the synchronous one adds signedFile and the asynchronous one adds batchId.
 * GetDocumentsResponse models a paged listing, and DocumentResponse holds the full detail of one
 * document, which DocInfoResult condenses into its own summary.
 */
using Newtonsoft.Json;
using SolraDex.AlyCE.FW_LorbeZo.Models;

namespace SolraDex.AlyCE.FW_LorbeZo.Responses
{
    public class SyncSignatureResponse
    {
        public string hubId { get; set; }
        public string signedFile { get; set; }
        public string url { get; set; }
    }

    public class AsyncSignatureResponse
    {
        public string hubId { get; set; }
        public string batchId { get; set; }
        public string url { get; set; }
    }

    public class GetDocumentsResponse
    {
        public _Embedded _embedded { get; set; }
        public Page page { get; set; }
    }

    public class DocumentResponse
    {
        public Action action { get; set; }

        public bool autoSendCCT { get; set; }

        public string batchId { get; set; }

        /// <summary>
        /// An int, so a missing key reads as 0; DocInfoResult copies it into a long.
        /// </summary>
        public int cctId { get; set; }

        public bool commonSign { get; set; }

        public string creationDate { get; set; }

        public Status currentStatus { get; set; }

        public bool deleted { get; set; }

        public string documentOwner { get; set; }

        public string[] documentSigners { get; set; }

        public DocumentStatus documentStatus { get; set; }

        public string documentStatusCode { get; set; }

        public string documentType { get; set; }

        public DocumentType documentTypeDetail { get; set; }

        public string expiryDate { get; set; }

        public Status extStatus { get; set; }

        public string extStatusCode { get; set; }

        public Status[] extStatusHistory { get; set; }

        public string fileName { get; set; }

        public string hubId { get; set; }

        public string id { get; set; }

        public IdSignData idSignData { get; set; }

        public Link[] links { get; set; }

        public string mainSignerId { get; set; }

        public MetaData metadata { get; set; }

        public bool needPin { get; set; }

        public string originalStorageRef { get; set; }

        public Owner owner { get; set; }

        public string signatureCategory { get; set; }

        public string signatureLabel { get; set; }

        public string signUrl { get; set; }

        /// <summary>
        /// DocInfoResult builds the signed file name from this when it ends in .p7m: fileName a.pdf
        /// with ref x/y.pdf.p7m gives a.pdf.p7m.
        /// </summary>
        public string signedStorageRef { get; set; }

        public Signer[] signers { get; set; }

        public Status[] statusHistory { get; set; }

        public string transmitterId { get; set; }

        /// <summary>
        /// Nullable, so an absent year stays null rather than 0.
        /// </summary>
        public int? year { get; set; }

        /// <summary>
        /// Compact JSON with null members dropped; value members such as the bools and cctId are
        /// always written.
        /// </summary>
        public override string ToString()
        {
            return JsonConvert.SerializeObject(this, Formatting.None,
                new JsonSerializerSettings()
                {
                    NullValueHandling = NullValueHandling.Ignore
                });
        }
    }
}
