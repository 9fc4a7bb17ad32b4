/*
 * Carries one record's transmission identifiers, status, file details and document data as a
 * mutable object with no behaviour of its own. Every property is a pass-through to its private
 * field, so nothing is validated, normalised or computed. Unset strings stay null, numbers stay
 * zero and dates stay DateTime.MinValue.
 */
using System;

namespace RecuperoPassivo
{
    #region CFattura
    internal class CFattura
    {
        private string _transmitterID;
        public string TransmitterID
        {
            get { return _transmitterID; }
            set { _transmitterID = value; }
        }

        private string _senderID;
        public string SenderID
        {
            get { return _senderID; }
            set { _senderID = value; }
        }

        private string _sdiID;
        public string SdiID
        {
            get { return _sdiID; }
            set { _sdiID = value; }
        }

        private string _recipientID;
        public string RecipientID
        {
            get { return _recipientID; }
            set { _recipientID = value; }
        }

        private string _hubID;
        public string HubID
        {
            get { return _hubID; }
            set { _hubID = value; }
        }

        private string _flowType;
        public string FlowType
        {
            get { return _flowType; }
            set { _flowType = value; }
        }

        private string _statusName;
        public string StatusName
        {
            get { return _statusName; }
            set { _statusName = value; }
        }

        /// <summary>
        /// If never assigned, this stays DateTime.MinValue, so callers must test for that value to
        /// tell "unset" from a real date.
        /// </summary>
        private DateTime _statusDate;
        public DateTime StatusDate
        {
            get { return _statusDate; }
            set { _statusDate = value; }
        }

        private string _fileName;
        public string FileName
        {
            get { return _fileName; }
            set { _fileName = value; }
        }

        /// <summary>
        /// Stored as long, so sizes beyond int range fit. The setter accepts negative values as
        /// well.
        /// </summary>
        private long _fileSize;
        public long FileSize
        {
            get { return _fileSize; }
            set { _fileSize = value; }
        }

        /// <summary>
        /// Like StatusDate, it reads as DateTime.MinValue until set.
        /// </summary>
        private DateTime _fileDocData;
        public DateTime FileDocData
        {
            get { return _fileDocData; }
            set { _fileDocData = value; }
        }

        private string _fileDocNum;
        public string FileDocNum
        {
            get { return _fileDocNum; }
            set { _fileDocNum = value; }
        }

        private DateTime _dataConsegna;
        public DateTime DataConsegna
        {
            get { return _dataConsegna; }
            set { _dataConsegna = value; }
        }

        /// <summary>
        /// This is an ordinary string property. It does not override object.GetHashCode, so hashing
        /// and equality of CFattura stay reference-based.
        /// </summary>
        private string _hashCode;
        public string HashCode
        {
            get { return _hashCode; }
            set { _hashCode = value; }
        }

        private string _codiceFiscaleCedentePrestatore;
        public string CodiceFiscaleCedentePrestatore
        {
            get { return _codiceFiscaleCedentePrestatore; }
            set { _codiceFiscaleCedentePrestatore = value; }
        }

        private string _batchId;
        public string BatchId
        {
            get { return _batchId; }
            set { _batchId = value; }
        }

        /// <summary>
        /// Spelled differently from CDatiAlbenix.PartitaIva, so copying between the two classes
        /// needs an explicit assignment.
        /// </summary>
        private string _partitaIVA;
        public string PartitaIVA
        {
            get { return _partitaIVA; }
            set { _partitaIVA = value; }
        }

        /// <summary>
        /// This is a DateTime, while CDatiAlbenix.DataDocumento is a string, so moving a value
        /// across requires parsing it first.
        /// </summary>
        private DateTime _dataDocumento;
        public DateTime DataDocumento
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

        /// <summary>
        /// Defaults to 0 until assigned, so 0 cannot be told apart from "not set".
        /// </summary>
        private int _identifier;
        public int Identifier
        {
            get { return _identifier; }
            set { _identifier = value; }
        }


    }
    #endregion
}
