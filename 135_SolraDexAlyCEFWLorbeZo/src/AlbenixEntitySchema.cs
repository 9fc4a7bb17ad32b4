/*
 * Defines the entity shapes that travel inside signature-service requests and replies, mostly flat
 * property bags whose lower-camel names become the JSON keys under default Newtonsoft naming. The
 * request types send Owner, MetaData, IdSignSigner and CryptoApplianceSigner. DocumentResponse
 * reads back Action, Status, DocumentStatus, DocumentType, IdSignData, Link and Signer, and a
 * document listing arrives as _Embedded holding Documentlist entries next to Page. Owner and
 * Signer override ToString to emit compact JSON without null members. The collection properties of
 * MetaData and IdSignSigner start non-null, so callers can add entries straight away.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.FW_LorbeZo.Models;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    /// <summary>
    /// Permission flags reported for a document, used both in DocumentResponse and in every
    /// Documentlist entry; a key the service omits leaves its flag false.
    /// </summary>
    public class Action
    {
        public bool canBeCancelled { get; set; }
        public bool canBeSentToSigningProcess { get; set; }
        public bool canBeWrittenOff { get; set; }
        public bool canBeDownloaded { get; set; }
        public bool canBeDownloadedSignedFile { get; set; }
        public bool canEmailBeSentAgain { get; set; }
        public bool canBeSentToCCT { get; set; }
        public bool canBeRedirectToBiometricSigning { get; set; }
    }

    /// <summary>
    /// One status snapshot; DocumentResponse uses it for currentStatus, extStatus and both history
    /// arrays. creationDate stays raw text here, unlike the DateTime in Documentlist.
    /// </summary>
    public class Status
    {
        public string creationDate { get; set; }
        public string debugDescription { get; set; }
        public string errorDescription { get; set; }
        public string statusCode { get; set; }
    }

}

namespace SolraDex.AlyCE.FW_LorbeZo.Models
{
    public class DocumentStatus
    {
        public string id { get; set; }
        public string code { get; set; }
        public string title { get; set; }
    }

    public class DocumentType
    {
        public string id { get; set; }
        public string code { get; set; }
        public string title { get; set; }
    }

}

namespace SolraDex.AlyCE.FW_LorbeZo
{
    public class IdSignData
    {
        public string documentId { get; set; }
        public string jobId { get; set; }
        public string xmlConfigId { get; set; }
    }

    public class Link
    {
        public string href { get; set; }
        public string rel { get; set; }
        public bool templated { get; set; }
    }

    public class MetaData
    {
        /// <summary>
        /// Starts as an empty dictionary so a fresh MetaData accepts entries at once; the setter
        /// takes any value, null included, and replaces the instance rather than merging.
        /// </summary>
        private Dictionary<string, string> _document = new Dictionary<string, string>();
        public Dictionary<string, string> document
        {
            get { return _document; }
            set { _document = value; }
        }
        private Dictionary<string, string> _cct = new Dictionary<string, string>();
        public Dictionary<string, string> cct
        {
            get { return _cct; }
            set { _cct = value; }
        }
    }

    public class Owner
    {
        public string companyName { get; set; }
        public string firstName { get; set; }
        public string fiscalCode { get; set; }
        public string kind { get; set; }
        public string lastName { get; set; }
        public string vat { get; set; }

        /// <summary>
        /// Compact JSON that skips null properties and keeps declaration order; the owner built by
        /// AlbenixServiceConf with no fiscal code prints as {"companyName":"X","kind":"company"}.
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

    public class Signer
    {
        public bool canEmailBeSentAgain { get; set; }
        public string email { get; set; }
        public string firstName { get; set; }
        public string fiscalCode { get; set; }
        public string lastName { get; set; }
        public string mobile { get; set; }
        public string pin { get; set; }

        /// <summary>
        /// Same compact form as Owner; canEmailBeSentAgain is a bool, so it always appears, as
        /// false when unset, while null strings are dropped.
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

    /// <summary>
    /// Signer shape for asynchronous requests: it has no pin, but it carries a list of signature
    /// placements.
    /// </summary>
    public class IdSignSigner
    {
        public bool canEmailBeSentAgain { get; set; }
        public string email { get; set; }
        public string firstName { get; set; }
        public string fiscalCode { get; set; }
        public string lastName { get; set; }
        public string mobile { get; set; }
        /// <summary>
        /// Initialized empty so placements can be appended without a null check; assigning the
        /// property replaces the whole list.
        /// </summary>
        private List<Signaturedata> _signatureData = new List<Signaturedata>();
        public List<Signaturedata> signatureData
        {
            get { return _signatureData; }
            set { _signatureData = value; }
        }
    }

    /// <summary>
    /// One signature placement: it can hold a text-pattern region, a field-name region and a
    /// coordinate region, each null unless set, plus descriptions, a type string and an optional
    /// flag.
    /// </summary>
    public class Signaturedata
    {

        public TextPatternRegion textPatternRegion { get; set; }

        public Fieldnameregion fieldNameRegion { get; set; }

        public string fieldGroup { get; set; }

        public Coordsregion coordsRegion { get; set; }

        public string shortDescription { get; set; }

        public string longDescription { get; set; }

        public string signatureType { get; set; }

        public bool optional { get; set; }

        public string positioningStrategy { get; set; }
    }

    /// <summary>
    /// Sizes and offsets are doubles here, whereas Fieldnameregion and Coordsregion use int, so
    /// only this region keeps fractional values.
    /// </summary>
    public class TextPatternRegion
    {

        public double h { get; set; }

        public double w { get; set; }

        public double offsetX { get; set; }

        public double offsetY { get; set; }

        public string pattern { get; set; }

        public int number { get; set; }
    }

    public class Fieldnameregion
    {

        public int h { get; set; }

        public int w { get; set; }

        public int offsetX { get; set; }

        public int offsetY { get; set; }

        public string name { get; set; }
    }

    public class Coordsregion
    {

        public int h { get; set; }

        public int w { get; set; }

        public int x { get; set; }

        public int y { get; set; }

        public int page { get; set; }
    }

    public class CryptoApplianceSigner
    {
        public bool canEmailBeSentAgain { get; set; }
        public string email { get; set; }
        public string firstName { get; set; }
        public string fiscalCode { get; set; }
        public string lastName { get; set; }
        public string mobile { get; set; }
        public string pin { get; set; }

    }

    /// <summary>
    /// Holds the _embedded part of a listing reply; GetDocumentsResponse pairs it with Page.
    /// documentList is not initialized and stays null when the key is absent.
    /// </summary>
    public class _Embedded
    {
        public Documentlist[] documentList { get; set; }
    }

    public class Documentlist
    {
        public string hubId { get; set; }
        public string batchId { get; set; }
        public string transmitterId { get; set; }
        /// <summary>
        /// Typed object, like expiryDate and year below, so Newtonsoft stores whatever JSON value
        /// arrives without conversion and readers must check its runtime type.
        /// </summary>
        public object mainSignerId { get; set; }
        public string fileName { get; set; }
        public string documentType { get; set; }
        /// <summary>
        /// Parsed as DateTime in this listing type while DocumentResponse keeps a string; a missing
        /// key leaves DateTime.MinValue.
        /// </summary>
        public DateTime creationDate { get; set; }
        public bool deleted { get; set; }
        public bool needPin { get; set; }
        public Action action { get; set; }
        public string documentOwner { get; set; }
        public string[] documentSigners { get; set; }
        public DocumentType documentTypeDetail { get; set; }
        public string documentStatusCode { get; set; }
        public string signatureCategory { get; set; }
        public string signatureLabel { get; set; }
        public object expiryDate { get; set; }
        public object year { get; set; }
        public string extStatusCode { get; set; }
    }

    public class Page
    {
        public int size { get; set; }
        public int totalElements { get; set; }
        public int totalPages { get; set; }
        public int number { get; set; }
    }
}
