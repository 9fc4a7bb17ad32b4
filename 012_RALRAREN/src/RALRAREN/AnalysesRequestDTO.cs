/*
 * Carries five string values for COM callers: token, ownerId, itemId, idCorrelation and idRequest.
 * Each property stores and returns its value unchanged, with no checks.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// ClassInterfaceType.None stops COM from generating a class interface, so callers reach these
    /// members only through _AnalysesRequestDTO.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class AnalysesRequestDTO : _AnalysesRequestDTO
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
        private string _ownerId;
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
        /// Starting every field at "" means a COM caller that reads a property it never set gets an
        /// empty string, not null.
        /// </summary>
        public AnalysesRequestDTO()
        {
            _token = "";
            _ownerId = "";
            _itemId = "";
            _idCorrelation = "";
            _idRequest = "";
        }

    }
}
