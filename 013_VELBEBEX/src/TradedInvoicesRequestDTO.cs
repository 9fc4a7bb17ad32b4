/*
 * Holds the five string inputs of a traded-invoices request for COM callers: token, supplier id
 * and modified-since filter, plus the after and first pagination pair. The constructor sets every
 * field to an empty string, so a caller that skips a property reads back "" instead of null.
 * Setters store whatever they get, with no checks.
 */
using Newtonsoft.Json;
using RestSharp;
using System.Runtime.InteropServices;

namespace VELBEBEX
{
    // The public class must implement an interface, and only the methods 
    // that are implemented in the interface are exposed to COM.
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class TradedInvoicesRequestDTO : _TradedInvoicesRequestDTO
    {
        // inputs
        private string _token;
        private string _supplierAlbenixId;
        private string _modifiedSince;

        // pagination
        private string _after;
        /// <summary>
        /// Kept as a string like the other inputs, so any value is passed through as text and never
        /// parsed here.
        /// </summary>
        private string _first;

        public string token
        {
            get
            {
                return _token;
            }

            set
            {
                _token = value;
            }
        }

        public string supplierAlbenixId
        {
            get
            {
                return _supplierAlbenixId;
            }

            set
            {
                _supplierAlbenixId = value;
            }
        }

        public string modifiedSince
        {
            get
            {
                return _modifiedSince;
            }

            set
            {
                _modifiedSince = value;
            }
        }

        public string after
        {
            get
            {
                return _after;
            }

            set
            {
                _after = value;
            }
        }

        public string first
        {
            get
            {
                return _first;
            }

            set
            {
                _first = value;
            }
        }

        /// <summary>
        /// Must stay public and parameterless, because COM activation can only call a constructor
        /// with no arguments.
        /// </summary>
        public TradedInvoicesRequestDTO()
        {
            _token = "";
            _supplierAlbenixId = "";
            _modifiedSince = "";

            // pagination
            _after = "";
            _first = "";
        }
    }
}
