/*
 * Describes one payment file returned by a query and exposes it to COM through
 * _PaymentFileHuidDTO. It covers identity and hash, creation time, the bank and owner identifiers,
 * batch, package and annotation, and an iban. It also holds counters for reasons and transactions,
 * a status name, the last hub status, a status object and the result links. FromJson builds an
 * instance from a JSON string through the project's serializer factory. Every other member is a
 * pass-through or auto-property with no validation and no derived values.
 */
using BELRAVEX.Serialization;
using System;

namespace BELRAVEX
{
    /// <summary>
    /// Represents Payment file query result
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class PaymentFileHuidDTO : _PaymentFileHuidDTO
    {
        private string _hubId;
        /// <summary>
        /// lastTimestamp is kept as unparsed text, unlike createdAt, which is a DateTime.
        /// </summary>
        private string _lastTimestamp;
        /// <summary>
        /// DateTime is a value type, so when it is never set it holds DateTime.MinValue rather than
        /// null.
        /// </summary>
        private DateTime _createdAt;
        private string _transmitterId;
        private string _fileType;
        private string _senderId;
        private string _ownerId;
        private string _batchId;
        private string _packageId;
        private string _annotation;
        /// <summary>
        /// The hash is stored as text exactly as received; nothing here computes or checks it.
        /// </summary>
        private string _fileHash;
        private string _fileName;
        private string _appName;
        private string _iban;
        /// <summary>
        /// The three counters are ints that read 0 when unset, so a real 0 cannot be told apart
        /// from a missing value.
        /// </summary>
        private int _defaultReasons;
        private int _resolvedReasons;
        private int _totalTransaction;
        private string _currentStatusName;
        /// <summary>
        /// This field, of type Links, backs the _links property.
        /// </summary>
        private Links Links;

        /// <summary>
        /// Represents status
        /// </summary>
        public HUB_Status lastHubStatus
        {
            // As an auto-property it has implicit storage, not one of the private fields declared
            // above.
            get;
            set;
        }

        /// <summary>
        /// represent current Status
        /// </summary>
        public Status status
        {
            get;
            set;
        }

        /// <summary>
        /// Represents Unique file ID
        /// </summary>
        public string hubId
        {
            get
            {
                return _hubId;
            }
            set
            {
                _hubId = value;
            }
        }

        /// <summary>
        /// Represents last transaction timestamp
        /// </summary>
        public string lastTimestamp
        {
            get
            {
                return _lastTimestamp;
            }
            set
            {
                _lastTimestamp = value;
            }
        }

        /// <summary>
        /// Represents file creation date
        /// </summary>
        public DateTime createdAt
        {
            get
            {
                return _createdAt;
            }
            set
            {
                _createdAt = value;
            }
        }

        /// <summary>
        /// Represents transmitter bank ABI
        /// </summary>
        public string transmitterId
        {
            get
            {
                return _transmitterId;
            }
            set
            {
                _transmitterId = value;
            }
        }

        /// <summary>
        /// Represents file type
        /// </summary>
        public string fileType
        {
            get
            {
                return _fileType;
            }
            set
            {
                _fileType = value;
            }
        }

        /// <summary>
        /// Represents sender bank ABI
        /// </summary>
        public string senderId
        {
            get
            {
                return _senderId;
            }
            set
            {
                _senderId = value;
            }
        }

        /// <summary>
        /// Represents payments owner bank ABI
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
        /// Represents batch ID
        /// </summary>
        public string batchId
        {
            get
            {
                return _batchId;
            }
            set
            {
                _batchId = value;
            }
        }

        /// <summary>
        /// Represents package ID
        /// </summary>
        public string packageId
        {
            get
            {
                return _packageId;
            }
            set
            {
                _packageId = value;
            }
        }

        /// <summary>
        /// Represents annotation
        /// </summary>
        public string annotation
        {
            get
            {
                return _annotation;
            }
            set
            {
                _annotation = value;
            }
        }

        /// <summary>
        /// Represents file hash
        /// </summary>
        public string fileHash
        {
            get
            {
                return _fileHash;
            }
            set
            {
                _fileHash = value;
            }
        }

        /// <summary>
        /// Represents file name
        /// </summary>
        public string fileName
        {
            get
            {
                return _fileName;
            }
            set
            {
                _fileName = value;
            }
        }

        /// <summary>
        /// Represents application name
        /// </summary>
        public string appName
        {
            get
            {
                return _appName;
            }
            set
            {
                _appName = value;
            }
        }

        /// <summary>
        /// Represents transmitter's bank iban
        /// </summary>
        public string iban
        {
            get
            {
                return _iban;
            }
            set
            {
                _iban = value;
            }
        }

        /// <summary>
        /// Represents total number of default reasons
        /// </summary>
        public int defaultReasons
        {
            get
            {
                return _defaultReasons;
            }
            set
            {
                _defaultReasons = value;
            }
        }

        /// <summary>
        /// represents total  number of resolved reasons
        /// </summary>
        public int resolvedReasons
        {
            // No check ties resolvedReasons to defaultReasons or to totalTransaction.
            get
            {
                return _resolvedReasons;
            }
            set
            {
                _resolvedReasons = value;
            }
        }

        /// <summary>
        /// Represents total number of transactions
        /// </summary>
        public int totalTransaction
        {
            get
            {
                return _totalTransaction;
            }
            set
            {
                _totalTransaction = value;
            }
        }

        /// <summary>
        /// Represents current status name
        /// </summary>
        public string currentStatusName
        {
            get
            {
                return _currentStatusName;
            }
            set
            {
                _currentStatusName = value;
            }
        }

        /// <summary>
        /// Represents urls
        /// </summary>
        public Links _links
        {
            // The public name _links matches the _links properties on PaymentTransactionsDTO and
            // PaymentTransactionHuidDTO; the getter returns the private Links field.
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
        /// Builds a new JSON serializer through SerializerFactory on each call and returns whatever
        /// it deserializes; parse failures are left to that serializer.
        /// </summary>
        internal static PaymentFileHuidDTO FromJson(string json)
        {
            ISerializer<PaymentFileHuidDTO> serializer = SerializerFactory<PaymentFileHuidDTO>.Create(SerializerType.Json);
            return serializer.Deserialize(json);
        }

    }
}
