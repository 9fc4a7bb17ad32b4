/*
 * Holds three strings for COM callers, name, startTime and version, with each property storing and
 * returning its field.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// COM sees these members only through _InfoResponseDTO, since no class interface is generated.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class InfoResponseDTO : _InfoResponseDTO
    {
        /// <summary>
        /// With no constructor, any of the three left unset reads as null.
        /// </summary>
        private string _name;
        public string name
        {
            get
            {
                return _name;
            }
            set
            {
                _name = value;
            }
        }
        private string _startTime;
        public string startTime
        {
            get
            {
                return _startTime;
            }
            set
            {
                _startTime = value;
            }
        }
        private string _version;
        public string version
        {
            get
            {
                return _version;
            }
            set
            {
                _version = value;
            }
        }
    }
}
