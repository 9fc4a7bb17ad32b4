/*
 * Wraps one page of traded-invoice results: the list of records, whether another page follows, the
 * end cursor and a total row count. The constructor takes all four values. COM clients read the
 * records through OutData as a plain IEnumerable and enumerate them.
 */
using Newtonsoft.Json;
using RestSharp;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace VELBEBEX
{
    // The public class must implement an interface, and only the methods 
    // that are implemented in the interface are exposed to COM.
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class TradedInvoicesResponseDTO : _TradedInvoicesResponseDTO
    {
        private List<TradedInvoicesResponse> _outData;
        /// <summary>
        /// Private auto-properties act as the backing storage for the public properties below, so
        /// each public setter writes through to them.
        /// </summary>
        private bool _pageInfo_hasNextPage { get; set; }
        private string _pageInfo_endCursor { get; set; }
        private int _totalRows { get; set; }

        public TradedInvoicesResponseDTO(List<TradedInvoicesResponse> outData, bool pageInfo_hasNextPage, string pageInfo_endCursor, int totalRows)
        {
            _outData = outData;
            _pageInfo_hasNextPage = pageInfo_hasNextPage;
            _pageInfo_endCursor = pageInfo_endCursor;

            _totalRows = totalRows;
        }

        public bool pageInfo_hasNextPage
        {
            get
            {
                return _pageInfo_hasNextPage;
            }

            set
            {
                _pageInfo_hasNextPage = value;
            }
        }

        public string pageInfo_endCursor
        {
            get
            {
                return _pageInfo_endCursor;
            }

            set
            {
                _pageInfo_endCursor = value;
            }
        }

        public int totalRows
        {
            get
            {
                return _totalRows;
            }

            set
            {
                _totalRows = value;
            }
        }

        public System.Collections.IEnumerable OutData
        {
            get
            {
                return _outData;
            }
            // Only code in the same assembly can replace the list; COM sees a get-only member
            // through the interface.
            internal set
			{
				// The as cast yields null for anything that is not a List<TradedInvoicesResponse>,
				// and OutData then returns null.
				_outData = value as List<TradedInvoicesResponse>;
			}
        }
    }
}
