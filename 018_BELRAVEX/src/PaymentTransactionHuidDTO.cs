/*
 * Represents a single payment transaction and exposes it to COM through
 * _PaymentTransactionHuidDTO. It carries ids, owner and batch, source and type, reasons, status,
 * dates, amount and currency, description, account data, provider ids and timestamps, plus its
 * reconciliation hints and result links. The only constructor takes the hint list, so there is no
 * parameterless constructor. The hints property is typed as the non-generic IEnumerable and
 * converts back to a typed list on assignment. FromJson deserializes one transaction, and Embedded
 * in Page.cs holds a list of these for one page of results.
 */
using BELRAVEX.Serialization;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace BELRAVEX
{
    /// <summary>
    /// Represents PaymentTransaction entity
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class PaymentTransactionHuidDTO : _PaymentTransactionHuidDTO
    {
        private string _id;
        private string _batchId;
        private string _ownerId;
        private string _source;
        private string _transactionType;
        private string _sia;
        private string _cbiReason;
        private string _tsPayReason;
        private string _transactionStatus;
        /// <summary>
        /// Both the transaction date and the value date are strings, stored without parsing.
        /// </summary>
        private string _transactionDate;
        private string _valueDate;
        /// <summary>
        /// An unset amount reads 0, the same as a real zero amount.
        /// </summary>
        private double _amount;
        private string _currency;
        private string _description;
        private string _iban;
        private string _abi;
        /// <summary>
        /// The value is stored as received; no masking is done here.
        /// </summary>
        private string _maskedPan;
        private string _tsPayTransactionId;
        private string _tsPayAccountId;
        private string _tsPayCreatedAt;
        private string _tsPayUpdatedAt;
        /// <summary>
        /// The hints are held as a typed list even though the public property is IEnumerable, which
        /// is why the setter filters and copies incoming values.
        /// </summary>
        private List<ReconciliationHint> _reconciliationHints;
        /// <summary>
        /// The timestamp is kept per transaction as text; PaymentFileHuidDTO carries a field of the
        /// same name.
        /// </summary>
        private string _lastTimestamp;
        /// <summary>
        /// This field backs the _links property below.
        /// </summary>
        private Links Links;

        /// <summary>
        /// Stores the given list reference itself, not a copy, so later changes to that list show
        /// through reconciliationHints; a null list is kept as null.
        /// </summary>
        public PaymentTransactionHuidDTO(List<ReconciliationHint> reconciliationHints)
        {
            _reconciliationHints = reconciliationHints;
        }

        /// <summary>
        /// Represents reconciliation hints
        /// </summary>
        public IEnumerable reconciliationHints
        {
            get
            {
                // Returns the stored list itself, so a caller holding it can change the hints in
                // place.
                return _reconciliationHints;
            }
            set
            {
                // OfType keeps only ReconciliationHint items and ToList builds a new list. For
                // example, three items of which one is a string become a list of two hints. A null
                // value clears the hints instead of throwing.
                _reconciliationHints = value == null ? null : value.OfType<ReconciliationHint>().ToList();
            }
        }
        /// <summary>
        /// Exposes the private Links field under the name _links, as PaymentFileHuidDTO does.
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
        /// Represents ID
        /// </summary>
        public string id
        {
            get
            {
                return _id;
            }
            set
            {
                _id = value;
            }
        }


        /// <summary>
        /// Represents account number masked
        /// </summary>
        public string maskedPan
        {
            get
            {
                return _maskedPan;
            }
            set
            {
                _maskedPan = value;
            }
        }


        /// <summary>
        /// Represents TS Pay Transaction ID
        /// </summary>
        public string tsPayTransactionId
        {
            get
            {
                return _tsPayTransactionId;
            }
            set
            {
                _tsPayTransactionId = value;
            }
        }


        /// <summary>
        /// Represents TS Pay account ID
        /// </summary>
        public string tsPayAccountId
        {
            get
            {
                return _tsPayAccountId;
            }
            set
            {
                _tsPayAccountId = value;
            }
        }


        /// <summary>
        /// Represents IBAN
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
        /// Represents ABI
        /// </summary>
        public string abi
        {
            get
            {
                return _abi;
            }
            set
            {
                _abi = value;
            }
        }


        /// <summary>
        /// Represents payment description
        /// </summary>
        public string description
        {
            get
            {
                return _description;
            }
            set
            {
                _description = value;
            }
        }


        /// <summary>
        /// Represents currency
        /// </summary>
        public string currency
        {
            get
            {
                return _currency;
            }
            set
            {
                _currency = value;
            }
        }


        /// <summary>
        /// Represents payment value date
        /// </summary>
        public string valueDate
        {
            get
            {
                return _valueDate;
            }
            set
            {
                _valueDate = value;
            }
        }


        /// <summary>
        /// Represents payment transaction date
        /// </summary>
        public string transactionDate
        {
            get
            {
                return _transactionDate;
            }
            set
            {
                _transactionDate = value;
            }
        }


        /// <summary>
        /// Represents payment transaction status
        /// </summary>
        public string transactionStatus
        {
            get
            {
                return _transactionStatus;
            }
            set
            {
                _transactionStatus = value;
            }
        }


        /// <summary>
        /// Represents TS pay status reason
        /// </summary>
        public string tsPayReason
        {
            get
            {
                return _tsPayReason;
            }
            set
            {
                _tsPayReason = value;
            }
        }


        /// <summary>
        /// Represents CBI status reason
        /// </summary>
        public string cbiReason
        {
            get
            {
                return _cbiReason;
            }
            set
            {
                _cbiReason = value;
            }
        }


        /// <summary>
        /// Represents batch ID associated to transcators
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
        /// Represents payment owner bank ABI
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
        /// Represents payment transaction source
        /// </summary>
        public string source
        {
            get
            {
                return _source;
            }
            set
            {
                _source = value;
            }
        }


        /// <summary>
        /// Represents payment transaction type (debit/credit)
        /// </summary>
        public string transactionType
        {
            get
            {
                return _transactionType;
            }
            set
            {
                _transactionType = value;
            }
        }


        /// <summary>
        /// Represents SIA
        /// </summary>
        public string sia
        {
            get
            {
                return _sia;
            }
            set
            {
                _sia = value;
            }
        }


        /// <summary>
        /// Represents amount
        /// </summary>
        public double amount
        {
            get
            {
                return _amount;
            }
            set
            {
                _amount = value;
            }
        }


        /// <summary>
        /// Represents payment transaction creaton date
        /// </summary>
        public string tsPayCreatedAt
        {
            get
            {
                return _tsPayCreatedAt;
            }
            set
            {
                _tsPayCreatedAt = value;
            }
        }


        /// <summary>
        /// Represents payment transation last update
        /// </summary>
        public string tsPayUpdatedAt
        {
            get
            {
                return _tsPayUpdatedAt;
            }
            set
            {
                _tsPayUpdatedAt = value;
            }
        }

        /// <summary>
        /// Represents last timestamp of last query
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
        /// Because the class has no parameterless constructor, the serializer has to create
        /// instances through the constructor that takes the hint list.
        /// </summary>
        internal static PaymentTransactionHuidDTO FromJson(string json)
        {
            ISerializer<PaymentTransactionHuidDTO> serializer = SerializerFactory<PaymentTransactionHuidDTO>.Create(SerializerType.Json);
            return serializer.Deserialize(json);
        }
    }
}
