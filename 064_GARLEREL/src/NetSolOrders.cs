/*
 * Classes for the JSON of order listings and of single orders. OrdersListDto carries the page data
 * and an "_embedded" list of Element summaries, and each Element nests the parties, the status and
 * an Order with its detail. Every list class carries both DataMember and JsonProperty attributes
 * with the same key, so DataContractJsonSerializer and Newtonsoft read and write identical names.
 * OrdersDetailDto and its child classes carry no attributes, so Newtonsoft maps the keys straight
 * to the property names. OrdersUploadResponseDto keeps only the hubId.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using Newtonsoft.Json;
using RestSharp;

    /// <summary>
    /// Root of a list response. EmitDefaultValue = false on each member means
    /// DataContractJsonSerializer leaves out null, false and zero values when writing.
    /// </summary>
    [DataContractAttribute]
    public class OrdersListDto
    {
        /// <summary>
        /// The property is named Embedded, but the attribute keeps the wire key "_embedded".
        /// Renaming the property does not change the JSON.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "_embedded"), JsonProperty(PropertyName = "_embedded")]
        public Embedded Embedded { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "_links"), JsonProperty(PropertyName = "_links")]
        public OrderListLinks _links { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "page"), JsonProperty(PropertyName = "page")]
        public Page page { get; set; }
    }

    [DataContractAttribute]
    public class Embedded
    {
        /// <summary>
        /// A response that lacks orderList leaves this property null, not an empty list, so callers
        /// must check for null before iterating.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "orderList"), JsonProperty(PropertyName = "orderList")]
        public List<Element> orderList { get; set; }
    }

    [DataContractAttribute]
    public class Element
    {
        [DataMember(EmitDefaultValue = false, Name = "hubId"), JsonProperty(PropertyName = "hubId")]
        public string hubId { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "ownerId"), JsonProperty(PropertyName = "ownerId")]
        public string ownerId { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "sellerSupplier"), JsonProperty(PropertyName = "sellerSupplier")]
        public ElementSellersupplier sellerSupplier { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "buyerCustomer"), JsonProperty(PropertyName = "buyerCustomer")]
        public ElementBuyercustomer buyerCustomer { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "type"), JsonProperty(PropertyName = "type")]
        public string type { get; set; }

        /// <summary>
        /// Because of EmitDefaultValue = false, a false value is omitted when writing. On reading,
        /// a missing key also leaves it false, so absent and false look the same.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "active"), JsonProperty(PropertyName = "active")]
        public bool active { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "currentStatus"), JsonProperty(PropertyName = "currentStatus")]
        public ElementCurrentstatus currentStatus { get; set; }

        /// <summary>
        /// Kept as a 64-bit long, so large numeric stamps fit without overflow.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "lastTimestamp"), JsonProperty(PropertyName = "lastTimestamp")]
        public long lastTimestamp { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "order"), JsonProperty(PropertyName = "order")]
        public Order order { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "_links"), JsonProperty(PropertyName = "_links")]
        public __Links _links { get; set; }
    }

    /// <summary>
    /// ElementSellersupplier and ElementBuyercustomer have the same shape but are separate types. A
    /// change to one does not carry over to the other.
    /// </summary>
    [DataContractAttribute]
    public class ElementSellersupplier
    {
        [DataMember(EmitDefaultValue = false, Name = "id"), JsonProperty(PropertyName = "id")]
        public string id { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "idType"), JsonProperty(PropertyName = "idType")]
        public string idType { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "name"), JsonProperty(PropertyName = "name")]
        public string name { get; set; }

        /// <summary>
        /// companyId is typed object, so any JSON value (null, string, number or object) is
        /// accepted without a fixed class.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "companyId"), JsonProperty(PropertyName = "companyId")]
        public object companyId { get; set; }
    }

    [DataContractAttribute]
    public class ElementBuyercustomer
    {
        [DataMember(EmitDefaultValue = false, Name = "id"), JsonProperty(PropertyName = "id")]
        public string id { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "idType"), JsonProperty(PropertyName = "idType")]
        public string idType { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "name"), JsonProperty(PropertyName = "name")]
        public string name { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "companyId"), JsonProperty(PropertyName = "companyId")]
        public object companyId { get; set; }
    }

    [DataContractAttribute]
    public class ElementCurrentstatus
    {
        [DataMember(EmitDefaultValue = false, Name = "orderDocumentType"), JsonProperty(PropertyName = "orderDocumentType")]
        public string orderDocumentType { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "status"), JsonProperty(PropertyName = "status")]
        public string status { get; set; }

        /// <summary>
        /// The four reference fields are typed object, so whatever shape the service sends is kept
        /// as it comes.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "previousFlowReference"), JsonProperty(PropertyName = "previousFlowReference")]
        public object previousFlowReference { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "previousOrderDocumentReference"), JsonProperty(PropertyName = "previousOrderDocumentReference")]
        public object previousOrderDocumentReference { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "nextFlowReference"), JsonProperty(PropertyName = "nextFlowReference")]
        public object nextFlowReference { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "nextOrderDocumentReference"), JsonProperty(PropertyName = "nextOrderDocumentReference")]
        public object nextOrderDocumentReference { get; set; }
    }

    [DataContractAttribute]
    public class Order
    {
        [DataMember(EmitDefaultValue = false, Name = "fileName"), JsonProperty(PropertyName = "fileName")]
        public string fileName { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "transmitterId"), JsonProperty(PropertyName = "transmitterId")]
        public string transmitterId { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "senderId"), JsonProperty(PropertyName = "senderId")]
        public string senderId { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "active"), JsonProperty(PropertyName = "active")]
        public bool active { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "orderDetail"), JsonProperty(PropertyName = "orderDetail")]
        public _Orderdetail orderDetail { get; set; }

        /// <summary>
        /// Here currentStatus is a plain string, while Element.currentStatus is a structured
        /// ElementCurrentstatus. The two fields share a name but not a type.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "currentStatus"), JsonProperty(PropertyName = "currentStatus")]
        public string currentStatus { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "hasMessages"), JsonProperty(PropertyName = "hasMessages")]
        public bool hasMessages { get; set; }
    }

    [DataContractAttribute]
    public class _Orderdetail
    {
        [DataMember(EmitDefaultValue = false, Name = "id"), JsonProperty(PropertyName = "id")]
        public string id { get; set; }

        /// <summary>
        /// issuedAt stays a string, and no date parsing happens during deserialization.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "issuedAt"), JsonProperty(PropertyName = "issuedAt")]
        public string issuedAt { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "endpointId"), JsonProperty(PropertyName = "endpointId")]
        public string endpointId { get; set; }

        /// <summary>
        /// Held as decimal so a total like 123456.78 keeps its cents.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "total"), JsonProperty(PropertyName = "total")]
        public decimal total { get; set; }
    }

    [DataContractAttribute]
    public class __Links
    {
        [DataMember(EmitDefaultValue = false, Name = "self"), JsonProperty(PropertyName = "self")]
        public _Self self { get; set; }
    }

    [DataContractAttribute]
    public class _Self
    {
        [DataMember(EmitDefaultValue = false, Name = "href"), JsonProperty(PropertyName = "href")]
        public string href { get; set; }
    }

    [DataContractAttribute]
    public class OrderListLinks
    {
        [DataMember(EmitDefaultValue = false, Name = "self"), JsonProperty(PropertyName = "self")]
        public OrderListSelf self { get; set; }
    }

    [DataContractAttribute]
    public class OrderListSelf
    {
        [DataMember(EmitDefaultValue = false, Name = "href"), JsonProperty(PropertyName = "href")]
        public string href { get; set; }
    }

    [DataContractAttribute]
    public class Page
    {
        /// <summary>
        /// size is an int. When the key is missing it reads as 0, and EmitDefaultValue = false
        /// drops a 0 when writing.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "size"), JsonProperty(PropertyName = "size")]
        public int size { get; set; }

        [DataMember(EmitDefaultValue = false, Name = "hasNext"), JsonProperty(PropertyName = "hasNext")]
        public bool hasNext { get; set; }

        /// <summary>
        /// continuationToken is typed object, so it keeps whatever JSON type the service returns.
        /// </summary>
        [DataMember(EmitDefaultValue = false, Name = "continuationToken"), JsonProperty(PropertyName = "continuationToken")]
        public object continuationToken { get; set; }
    }


    /// <summary>
    /// Single-order view. It has no attributes, so Newtonsoft matches JSON keys to these property
    /// names, including the underscore in _links.
    /// </summary>
    public class OrdersDetailDto
    {
        public string hubId { get; set; }
        public string ownerId { get; set; }
        public Sellersupplier sellerSupplier { get; set; }
        public Buyercustomer buyerCustomer { get; set; }
        public string type { get; set; }
        public bool active { get; set; }
        public Currentstatus currentStatus { get; set; }
        public long lastTimestamp { get; set; }
        /// <summary>
        /// Uses OrderD, a richer shape than the list's Order: it adds the envelope, the messages
        /// and the status history, and currentStatus is missing.
        /// </summary>
        public OrderD order { get; set; }
        public _Links _links { get; set; }
    }

    public class Sellersupplier
    {
        public string id { get; set; }
        public string idType { get; set; }
        public string name { get; set; }
        public object companyId { get; set; }
    }

    public class Buyercustomer
    {
        public string id { get; set; }
        public string idType { get; set; }
        public string name { get; set; }
        public object companyId { get; set; }
    }

    public class Currentstatus
    {
        public string orderDocumentType { get; set; }
        public string status { get; set; }
        public object previousFlowReference { get; set; }
        public object previousOrderDocumentReference { get; set; }
        public object nextFlowReference { get; set; }
        public object nextOrderDocumentReference { get; set; }
    }

    public class OrderD
    {
        public string fileName { get; set; }
        public string transmitterId { get; set; }
        public string senderId { get; set; }
        public bool active { get; set; }
        public Orderdetail orderDetail { get; set; }
        public Envelopedetail envelopeDetail { get; set; }
        /// <summary>
        /// messages is an array of object, so its entries are accepted whatever their JSON shape.
        /// </summary>
        public object[] messages { get; set; }
        public Statushistory[] statusHistory { get; set; }
    }

    /// <summary>
    /// Extends the list's _Orderdetail with both parties plus customizationId and profileId.
    /// </summary>
    public class Orderdetail
    {
        public Buyercustomer1 buyerCustomer { get; set; }
        public Sellersupplier1 sellerSupplier { get; set; }
        public string id { get; set; }
        public string issuedAt { get; set; }
        public string endpointId { get; set; }
        /// <summary>
        /// Decimal like _Orderdetail.total, so the detail view keeps the same cents as the list
        /// view.
        /// </summary>
        public decimal total { get; set; }
        public string customizationId { get; set; }
        public string profileId { get; set; }
    }

    /// <summary>
    /// Buyercustomer1 and Sellersupplier1 repeat the shapes of Buyercustomer and Sellersupplier as
    /// separate types.
    /// </summary>
    public class Buyercustomer1
    {
        public string id { get; set; }
        public string idType { get; set; }
        public string name { get; set; }
        public object companyId { get; set; }
    }

    public class Sellersupplier1
    {
        public string id { get; set; }
        public string idType { get; set; }
        public string name { get; set; }
        public object companyId { get; set; }
    }

    public class Envelopedetail
    {
        public string receiver { get; set; }
        public string sender { get; set; }
    }

    /// <summary>
    /// One entry of an order's status history. Each entry carries its own timestamp, a current flag
    /// and tracing strings.
    /// </summary>
    public class Statushistory
    {
        public string eventSource { get; set; }
        /// <summary>
        /// A long, matching the type of lastTimestamp.
        /// </summary>
        public long timestamp { get; set; }
        public string name { get; set; }
        public bool current { get; set; }
        public string eventHash { get; set; }
        public string storageRef { get; set; }
        public string requestId { get; set; }
        public string appName { get; set; }
        public string userId { get; set; }
        public string hubName { get; set; }
        public string description { get; set; }
    }

    public class _Links
    {
        public Self self { get; set; }
    }

    public class Self
    {
        public string href { get; set; }
    }

    /// <summary>
    /// Reads only hubId from an upload reply. Newtonsoft skips any other keys by default.
    /// </summary>
    public class OrdersUploadResponseDto
    {
        public string hubId
        {
            get;
            set;
        }
    }
