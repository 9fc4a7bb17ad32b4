/*
 * Carries six strings for COM callers: token, transmitterId, itemId, statementId, idCorrelation
 * and idRequest. Each property passes straight through to its private field with no validation,
 * and the constructor fills all six with empty strings.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// Because no class interface is generated, COM clients reach these properties only through
    /// _FinStatDelRequestDTO.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class FinStatDelRequestDTO : _FinStatDelRequestDTO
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
        /// statementId sits beside itemId here, where FinStatInsRequestDTO carries document
        /// instead.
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
        /// Empty-string defaults keep any property a caller leaves unset from reading back as null.
        /// </summary>
        public FinStatDelRequestDTO()
        {
            _token = "";
            _transmitterId = "";
            _itemId = "";
            _statementId = "";
            _idCorrelation = "";
            _idRequest = "";
        }

    }
}
