/*
 * Carries the fields of a file upload request to and from COM clients through the
 * _BankLinkUploadRequest interface. The fields are transmitter and sender identifiers, file
 * content and name, batch and package ids, an annotation, an iban and a type. With
 * ClassInterfaceType.None, COM callers reach the members only through that interface. Each
 * property passes straight through to its private field with no checks. The constructor sets all
 * nine fields to empty strings, so a getter returns null only after a caller assigns null.
 */
using BELRAVEX.Serialization;

namespace BELRAVEX
{
    /// <summary>
    /// Represents upload request object
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class BankLinkUploadRequest : _BankLinkUploadRequest
    {
        private string _transmitterId;
        private string _senderId;
        private string _content;
        private string _fileName;
        private string _batchId;
        private string _packageId;
        private string _annotation;
        private string _iban;
        private string _type;

        /// <summary>
        /// Represents ABI of transmitter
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
        /// Represents ABI of sender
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
        /// Represents file content type
        /// </summary>
        public string content
        {
            get
            {
                return _content;
            }
            set
            {
                _content = value;
            }
        }

        /// <summary>
        /// The file name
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
        /// Represents Package ID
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
        /// Contains transmitter's iban
        /// </summary>
        public string iban
        {
            // Only xls_BankLinkUploadRequestDTO declares an iban field;
            // cbi_BankLinkUploadRequestDTO has none.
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
        /// This is a free-form string with no validation, and neither upload DTO in CbiModelDTO.cs
        /// declares a matching field.
        /// </summary>
        public string type
        {
            get
            {
                return _type;
            }
            set
            {
                _type = value;
            }
        }


        /// <summary>
        /// Create a request with default values
        /// </summary>
        public BankLinkUploadRequest()
        {
            // Empty strings rather than null mean a COM client that sets only some properties
            // still reads empty text for the rest.
            _transmitterId = "";
            _senderId = "";
            _content = "";
            _fileName = "";
            _batchId = "";
            _packageId = "";
            _annotation = "";
            _iban = "";
            _type = "";
        }
    }
}
