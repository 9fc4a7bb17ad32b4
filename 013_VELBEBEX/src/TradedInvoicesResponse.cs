/*
 * Carries one traded-invoice record for COM clients as flat properties: invoice figures and dates,
 * status, supplier and customer details, and the fields of one history event. Every member is a
 * plain field with a pass-through getter and setter, so the object does no parsing, validation or
 * conversion. The constructor sets nothing, so until a field is written, strings read null,
 * remainingDays reads 0, closed reads false and the event date reads DateTime.MinValue. Only
 * members declared on _TradedInvoicesResponse reach COM, because ClassInterfaceType.None
 * suppresses a class interface.
 */
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Runtime.InteropServices;

namespace VELBEBEX
{
    // The public class must implement an interface, and only the methods 
    // that are implemented in the interface are exposed to COM.
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class TradedInvoicesResponse : _TradedInvoicesResponse
    {

        /// <summary>
        /// The amounts, the percentage and the document and due dates below are kept as text, so a
        /// figure such as "12.50" stays a string and any sum or comparison must parse it first.
        /// </summary>
        private string _result_id;
        private string _result_amount;
        private string _result_platformFees;
        private string _result_downPaymentAmount;
        private string _result_downPaymentPercentage;
        private string _result_estimatedBalance;
        private string _result_documentNumber;
        private string _result_documentDate;
        private string _result_dueDate;
        /// <summary>
        /// A short holds -32768 to 32767, and the setter accepts negative values as given, so
        /// nothing here stops a count below zero.
        /// </summary>
        private short _result_remainingDays;
        private string _result_status;
        /// <summary>
        /// Defaults to false, so an object that was never filled reads as not closed.
        /// </summary>
        private bool _result_closed;
        /// <summary>
        /// The supplier and customer groups have the same six fields; adding a field to either
        /// group also needs a matching member on _TradedInvoicesResponse to be visible over COM.
        /// </summary>
        private string _result_supplier_name;
        private string _result_supplier_albenixId;
        private string _result_supplier_taxId;
        private string _result_supplier_taxRegion;
        private string _result_supplier_vatNumber;
        private string _result_supplier_walletId;
        private string _result_customer_name;
        private string _result_customer_albenixId;
        private string _result_customer_taxId;
        private string _result_customer_taxRegion;
        private string _result_customer_vatNumber;
        private string _result_customer_walletId;
        /// <summary>
        /// There is only one name, date, amount and transaction id, so each object holds a single
        /// history event, and several events need several objects.
        /// </summary>
        private string _result_eventHistory_name;
        /// <summary>
        /// This is the only typed date in the class: it crosses COM as an automation DATE, while
        /// documentDate and dueDate cross as strings. Left unset, it stays DateTime.MinValue.
        /// </summary>
        private DateTime _result_eventHistory_date;
        private string _result_eventHistory_amount;
        private string _result_eventHistory_walletTransactionId;



        /// <summary>
        /// Each property below only reads or writes its backing field. Names and types match
        /// _TradedInvoicesResponse one for one, which the implicit interface implementation
        /// requires.
        /// </summary>
        public string result_id
        {
            get
            {
                return _result_id;
            }

            set
            {
                _result_id = value;
            }
        }

        /// <summary>
        /// Returns the text exactly as stored, or null if it was never set.
        /// </summary>
        public string result_amount
        {
            get
            {
                return _result_amount;
            }

            set
            {
                _result_amount = value;
            }
        }

        public string result_platformFees
        {
            get
            {
                return _result_platformFees;
            }

            set
            {
                _result_platformFees = value;
            }
        }

        public string result_downPaymentAmount
        {
            get
            {
                return _result_downPaymentAmount;
            }

            set
            {
                _result_downPaymentAmount = value;
            }
        }

        /// <summary>
        /// Stored as text, so whether it reads "20" or "0.2" depends on what the caller wrote;
        /// nothing converts it.
        /// </summary>
        public string result_downPaymentPercentage
        {
            get
            {
                return _result_downPaymentPercentage;
            }

            set
            {
                _result_downPaymentPercentage = value;
            }
        }

        public string result_estimatedBalance
        {
            get
            {
                return _result_estimatedBalance;
            }

            set
            {
                _result_estimatedBalance = value;
            }
        }

        public string result_documentNumber
        {
            get
            {
                return _result_documentNumber;
            }

            set
            {
                _result_documentNumber = value;
            }
        }

        /// <summary>
        /// Kept as a string, so no date format is checked or enforced on the way in.
        /// </summary>
        public string result_documentDate
        {
            get
            {
                return _result_documentDate;
            }

            set
            {
                _result_documentDate = value;
            }
        }

        public string result_dueDate
        {
            get
            {
                return _result_dueDate;
            }

            set
            {
                _result_dueDate = value;
            }
        }

        /// <summary>
        /// Returns 0 when never set, which reads the same as a stored zero, so callers cannot tell
        /// the two apart.
        /// </summary>
        public short result_remainingDays
        {
            get
            {
                return _result_remainingDays;
            }

            set
            {
                _result_remainingDays = value;
            }
        }

        /// <summary>
        /// Free text, with no fixed list of values enforced here.
        /// </summary>
        public string result_status
        {
            get
            {
                return _result_status;
            }

            set
            {
                _result_status = value;
            }
        }

        public bool result_closed
        {
            get
            {
                return _result_closed;
            }

            set
            {
                _result_closed = value;
            }
        }

        /// <summary>
        /// The supplier fields are independent strings: setting the name does not touch the id, tax
        /// or wallet fields.
        /// </summary>
        public string result_supplier_name
        {
            get
            {
                return _result_supplier_name;
            }

            set
            {
                _result_supplier_name = value;
            }
        }

        public string result_supplier_albenixId
        {
            get
            {
                return _result_supplier_albenixId;
            }

            set
            {
                _result_supplier_albenixId = value;
            }
        }

        public string result_supplier_taxId
        {
            get
            {
                return _result_supplier_taxId;
            }

            set
            {
                _result_supplier_taxId = value;
            }
        }

        public string result_supplier_taxRegion
        {
            get
            {
                return _result_supplier_taxRegion;
            }

            set
            {
                _result_supplier_taxRegion = value;
            }
        }

        public string result_supplier_vatNumber
        {
            get
            {
                return _result_supplier_vatNumber;
            }

            set
            {
                _result_supplier_vatNumber = value;
            }
        }

        public string result_supplier_walletId
        {
            get
            {
                return _result_supplier_walletId;
            }

            set
            {
                _result_supplier_walletId = value;
            }
        }

        public string result_customer_name
        {
            get
            {
                return _result_customer_name;
            }

            set
            {
                _result_customer_name = value;
            }
        }

        public string result_customer_albenixId
        {
            get
            {
                return _result_customer_albenixId;
            }

            set
            {
                _result_customer_albenixId = value;
            }
        }

        public string result_customer_taxId
        {
            get
            {
                return _result_customer_taxId;
            }

            set
            {
                _result_customer_taxId = value;
            }
        }

        public string result_customer_taxRegion
        {
            get
            {
                return _result_customer_taxRegion;
            }

            set
            {
                _result_customer_taxRegion = value;
            }
        }

        public string result_customer_vatNumber
        {
            get
            {
                return _result_customer_vatNumber;
            }

            set
            {
                _result_customer_vatNumber = value;
            }
        }

        public string result_customer_walletId
        {
            get
            {
                return _result_customer_walletId;
            }

            set
            {
                _result_customer_walletId = value;
            }
        }

        public string result_eventHistory_name
        {
            get
            {
                return _result_eventHistory_name;
            }

            set
            {
                _result_eventHistory_name = value;
            }
        }

        /// <summary>
        /// DateTime is a value type, so a caller gets a copy, and changing that copy does not alter
        /// this object.
        /// </summary>
        public DateTime result_eventHistory_date
        {
            get
            {
                return _result_eventHistory_date;
            }

            set
            {
                _result_eventHistory_date = value;
            }
        }

        public string result_eventHistory_amount
        {
            get
            {
                return _result_eventHistory_amount;
            }

            set
            {
                _result_eventHistory_amount = value;
            }
        }

        /// <summary>
        /// The last of the event fields; together with name, date and amount, it describes the one
        /// event this object holds.
        /// </summary>
        public string result_eventHistory_walletTransactionId
        {
            get
            {
                return _result_eventHistory_walletTransactionId;
            }

            set
            {
                _result_eventHistory_walletTransactionId = value;
            }
        }

        /// <summary>
        /// Must stay public and parameterless so COM clients can create the object; it leaves every
        /// field at its type default.
        /// </summary>
        public TradedInvoicesResponse()
        {

        }
    }
}
