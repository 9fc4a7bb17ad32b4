/*
 * Carries six strings for COM callers: token, transmitterId, itemId, statementId, idCorrelation
 * and idRequest. Each is stored and returned as set. Its fields match FinStatDelRequestDTO one for
 * one.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// It implements _FinStatDelRequestDTO, the same interface as FinStatDelRequestDTO. With
    /// ClassInterfaceType.None, COM reaches it only through that interface.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class TreasuryDataDelRequestDTO : _FinStatDelRequestDTO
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
        /// statementId, like the other fields, is a bare string with no format check.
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
        /// Each field begins as "", so reading one that was never assigned returns an empty string
        /// rather than null.
        /// </summary>
        public TreasuryDataDelRequestDTO()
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
