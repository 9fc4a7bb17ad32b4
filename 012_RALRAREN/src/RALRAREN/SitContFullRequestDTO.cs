/*
 * Holds three strings for COM callers, content, appClientName and apiKey, each a plain
 * pass-through to its field.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// With ClassInterfaceType.None, _SitContFullRequestDTO is the only route COM has to these
    /// members.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class SitContFullRequestDTO : _SitContFullRequestDTO
    {
        /// <summary>
        /// content accepts any string as is; no length or format rule is applied here.
        /// </summary>
        private string _content;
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
        private string _appClientName;
        public string appClientName
        {
            get
            {
                return _appClientName;
            }
            set
            {
                _appClientName = value;
            }
        }
        private string _apiKey;
        public string apiKey
        {
            get
            {
                return _apiKey;
            }
            set
            {
                _apiKey = value;
            }
        }

        /// <summary>
        /// All three fields begin as "" instead of null.
        /// </summary>
        public SitContFullRequestDTO()
        {
            _content = "";
            _appClientName = "";
            _apiKey = "";
        }
    }
}
