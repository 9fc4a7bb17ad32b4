using BELRAVEX.Serialization;
using System.Linq;

namespace BELRAVEX
{
    /// <summary>
    /// Payment transactions query request
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class PaymentTransactionsRequestDTO : _PaymentTransactionsRequestDTO
    {
        /// <summary>
        /// Default values are set in the constructor below.
        /// </summary>
        private string _continuationToken;
        private string _ownerId;
        private string _lastTimestampFrom;

        /// <summary>
        /// Continuation token
        /// </summary>
        public string continuationToken
        {
            get
            {
                return _continuationToken;
            }
            set
            {
                _continuationToken = value;
            }
        }

        /// <summary>
        /// Payment owner
        /// </summary>
        public string ownerId
        {
            get
            {
                return _ownerId;
            }
            set
            {
                _ownerId = value;
            }
        }

        /// <summary>
        /// Timestamp (inclusive) from which you want to get the payment transactions
        /// </summary>
        public string lastTimestampFrom
        {
            get
            {
                return _lastTimestampFrom;
            }
            set
            {
                _lastTimestampFrom = value;
            }
        }
        

        /// <summary>
        /// Create a request with default values
        /// </summary>
        public PaymentTransactionsRequestDTO()
        {
            // All three start as empty strings, not null, so a fresh request carries "" for each
            // filter.
            _continuationToken = "";
            _ownerId = "";
            // This goes through the property setter, which only stores the value, so the effect is
            // the same as setting the field.
            lastTimestampFrom = "";
        }
    }
}
