/*
 * Holds six strings for COM callers: token, transmitterId, itemId, document, idCorrelation and
 * idRequest. Each is stored and returned as given. Unlike FinStatDelRequestDTO, it carries
 * document where that class has statementId.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// ClassInterfaceType.None leaves _FinStatInsRequestDTO as the only way COM reaches these
    /// members.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class FinStatInsRequestDTO : _FinStatInsRequestDTO
    {
        private string _token;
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
        private string _transmitterId;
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
        private string _itemId;
        public string itemId
        {
            get
            {
                return _itemId;
            }
            set
            {
                _itemId = value;
            }
        }
        /// <summary>
        /// document is a plain string with no size or format check, so whatever text the caller
        /// sets passes through unchanged.
        /// </summary>
        private string _document;
        public string document
        {
            get
            {
                return _document;
            }
            set
            {
                _document = value;
            }
        }
        private string _idCorrelation;
        public string idCorrelation
        {
            get
            {
                return _idCorrelation;
            }
            set
            {
                _idCorrelation = value;
            }
        }
        private string _idRequest;
        public string idRequest
        {
            get
            {
                return _idRequest;
            }
            set
            {
                _idRequest = value;
            }
        }
        /// <summary>
        /// All six fields start as "", so a property a caller never assigns reads back empty rather
        /// than null.
        /// </summary>
        public FinStatInsRequestDTO()
        {
            _token = "";
            _transmitterId = "";
            _itemId = "";
            _document = "";
            _idCorrelation = "";
            _idRequest = "";
        }

    }
}
