/*
 * Holds seven strings for COM callers: token, transmitterId, itemId, statementId, document,
 * idCorrelation and idRequest. It combines the statementId of the delete requests with the
 * document of FinStatInsRequestDTO, and every property passes straight through to its field.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// With ClassInterfaceType.None, COM clients see these members only through
    /// _TreasuryDataInsRequestDTO.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class TreasuryDataInsRequestDTO : _TreasuryDataInsRequestDTO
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
        /// statementId and document sit side by side here, whereas FinStatInsRequestDTO has only
        /// document.
        /// </summary>
        private string _statementId;
        public string statementId
        {
            get
            {
                return _statementId;
            }
            set
            {
                _statementId = value;
            }
        }
        /// <summary>
        /// document is stored as given, so any length or format the caller sets passes through
        /// untouched.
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
        /// All seven fields start as "", so a property left unassigned reads back empty rather than
        /// null.
        /// </summary>
        public TreasuryDataInsRequestDTO()
        {
            _token = "";
            _transmitterId = "";
            _itemId = "";
            _statementId = "";
            _document = "";
            _idCorrelation = "";
            _idRequest = "";
        }

    }
}
