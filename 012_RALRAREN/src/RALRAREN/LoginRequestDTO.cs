/*
 * Carries four strings for COM callers: versioneservizio, aziendaId, idCorrelation and idRequest.
 * Each is kept in a private field and returned unchanged.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// No class interface is generated, so COM reaches these properties through _LoginRequestDTO
    /// only.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class LoginRequestDTO : _LoginRequestDTO
    {
        /// <summary>
        /// versioneservizio and aziendaId are stored as given, with no check for empty values.
        /// </summary>
        private string _versioneservizio;
        public string versioneservizio
        {
            get
            {
                return _versioneservizio;
            }
            set
            {
                _versioneservizio = value;
            }
        }
        private string _aziendaId;
        public string aziendaId
        {
            get
            {
                return _aziendaId;
            }
            set
            {
                _aziendaId = value;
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
        /// Every field starts as "", so a caller that skips a property gets an empty string instead
        /// of null.
        /// </summary>
        public LoginRequestDTO()
        {
            _versioneservizio = "";
            _aziendaId = "";
            _idCorrelation = "";
            _idRequest = "";

        }
    }
}
