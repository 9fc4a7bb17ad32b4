/*
 * Wraps one query result and exposes it to COM through _PaymentTransactionsResponseDTO: the
 * transactions found and a total count, both set by the only constructor. OutData is exposed as
 * IEnumerable. Its setter keeps only PaymentTransactionHuidDTO items in a new list, and a null
 * value clears it.
 */
using BELRAVEX.Serialization;
using Newtonsoft.Json.Linq;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace BELRAVEX
{
    /// <summary>
    /// Payment transactions query result
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class PaymentTransactionsResponseDTO : _PaymentTransactionsResponseDTO
    {
        private List<PaymentTransactionHuidDTO> _outData;
        private int _totalTransactions;

        public PaymentTransactionsResponseDTO(List<PaymentTransactionHuidDTO> outData, int totalTransactions)
        {
            this._outData = outData;
            // The total is stored as given and is not checked against the length of the list.
            this._totalTransactions = totalTransactions;
        }

        public IEnumerable OutData { get => _outData;
            set { _outData = value == null ? null : value.OfType<PaymentTransactionHuidDTO>().ToList(); }
        }

        /// <summary>
        /// Total number of transactions
        /// </summary>
        public int totalTransactions
        {
            get
            {
                return _totalTransactions;
            }
            set
            {
                _totalTransactions = value;
            }
        }
    }
}
