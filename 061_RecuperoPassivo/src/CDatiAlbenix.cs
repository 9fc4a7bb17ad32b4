/*
 * Holds four text values as a plain mutable record. Each property reads and writes only its own
 * backing field with no checks or conversion, so any string, including null, is stored as given.
 */
namespace RecuperoPassivo
{
    internal class CDatiAlbenix
    {
        private string _cedentePrestatore;
        public string CedentePrestatore
        {
            get { return _cedentePrestatore; }
            set { _cedentePrestatore = value; }
        }

        private string _dataDocumento;
        /// <summary>
        /// The date is kept as raw text with no parsing or format check here.
        /// </summary>
        public string DataDocumento
        {
            get { return _dataDocumento; }
            set { _dataDocumento = value; }
        }

        private string _numeroDocumento;
        public string NumeroDocumento
        {
            get { return _numeroDocumento; }
            set { _numeroDocumento = value; }
        }

        private string _partitaIva;
        public string PartitaIva
        {
            get { return _partitaIva; }
            set { _partitaIva = value; }
        }
    }
}
