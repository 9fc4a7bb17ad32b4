using BELRAVEX.Serialization;
namespace BELRAVEX
{
    /// <summary>
    /// Represents a list of payment transactions
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class PaymentTransactionsDTO : _PaymentTransactionsDTO
    {
        /// <summary>
        /// Members are private, so only the public wrapper properties below are visible from
        /// outside.
        /// </summary>
        private Embedded Embedded;
        private Links Links { get; set; }
        /// <summary>
        /// Page holds the size, hasNext and continuationToken of the current result page.
        /// </summary>
        private Page _page { get; set; }

        /// <summary>
        /// Represents list of payment transactions
        /// </summary>
        public Embedded _embedded
        {
            get
            {
                return Embedded;
            }
            set
            {
                Embedded = value;
            }
        }

        /// <summary>
        /// Represents resoults links
        /// </summary>
        public Links _links
        {
            get
            {
                return Links;
            }
            set
            {
                Links = value;
            }
        }

        /// <summary>
        /// Represents size of result set in a page. May be less than the size of the real content.
        /// </summary>
        public Page page
        {
            get
            {
                return _page;
            }
            set
            {
                _page = value;
            }
        }
        /// <summary>
        /// Deserializes the whole page: the embedded transactions, the links and the page info.
        /// </summary>
        internal static PaymentTransactionsDTO FromJson(string json)
        {
            ISerializer<PaymentTransactionsDTO> serializer = SerializerFactory<PaymentTransactionsDTO>.Create(SerializerType.Json);
            return serializer.Deserialize(json);

        }
    }
}
