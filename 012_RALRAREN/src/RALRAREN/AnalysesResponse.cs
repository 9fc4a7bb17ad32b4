/*
 * Holds five result values for COM callers, each a plain stored field: string id, closingDate and
 * dataSource, a short monthsNumber and a bool treasuryDataAvailable.
 */
using System.Runtime.InteropServices;

namespace RALRAREN
{
    /// <summary>
    /// With ClassInterfaceType.None, COM sees only the members of _AnalysesResponse.
    /// </summary>
    [ComVisible(true),
    ClassInterface(ClassInterfaceType.None)]
    public class AnalysesResponse : _AnalysesResponse
    { 
        /// <summary>
        /// No constructor sets defaults, so unset strings read as null, monthsNumber as 0 and
        /// treasuryDataAvailable as false.
        /// </summary>
        private string _id;
        public string id
        {
            get
            {
                return _id;
            }
            set
            {
                _id = value;
            }
        }
        private string _closingDate;
        public string closingDate
        {
            get
            {
                return _closingDate;
            }
            set
            {
                _closingDate = value;
            }
        }
        /// <summary>
        /// A short field caps monthsNumber at 32767.
        /// </summary>
        private short _monthsNumber;
        public short monthsNumber
        {
            get
            {
                return _monthsNumber;
            }
            set
            {
                _monthsNumber = value;
            }
        }
        private string _dataSource;
        public string dataSource
        {
            get
            {
                return _dataSource;
            }
            set
            {
                _dataSource = value;
            }
        }
        private bool _treasuryDataAvailable;
        public bool treasuryDataAvailable
        {
            get
            {
                return _treasuryDataAvailable;
            }
            set
            {
                _treasuryDataAvailable = value;
            }
        }
    }
}
