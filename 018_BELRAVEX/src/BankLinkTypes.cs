// Missing own code, written from its callers: the COM interfaces of the login and query DTOs and the
// JSON shapes of a payment transaction's hints and of a payment file's status.
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;

namespace BELRAVEX
{
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _LoginRequestDTO
    {
        string versioneservizio { get; set; }
        string aziendaId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
        string albenixId { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _LoginResponseDTO
    {
        string accessToken { get; set; }
        string refreshToken { get; set; }
        string token { get; set; }
        string albenixId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _PaymentTransactionsRequestDTO
    {
        string continuationToken { get; set; }
        string ownerId { get; set; }
        string lastTimestampFrom { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ReconciliationHint
    {
        string hintId { get; set; }
        string hintSource { get; set; }
        CounterParty counterParty { get; set; }
        TransactionPart transactionPart { get; set; }
        IEnumerable documentsreference { get; set; }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class DocumentsReference : _DocumentsReference
    {
        public string type { get; set; }
        public string hubId { get; set; }
        public string documentDate { get; set; }
        public string documentNumber { get; set; }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CounterParty : _CounterParty
    {
        public string companyName { get; set; }
        public string itemId { get; set; }
        public string privatePartyId { get; set; }
        public string taxId { get; set; }
        public string vatNumber { get; set; }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class TransactionPart : _TransactionPart
    {
        public int amount { get; set; }
        public int netAmount { get; set; }
        public string currency { get; set; }
        public string description { get; set; }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUB_Status : _HUB_Status
    {
        public string timestamp { get; set; }
        public string name { get; set; }
        public string description { get; set; }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class Status : _Status
    {
        private List<HUB_Status> _hub;

        public Status(List<HUB_Status> hub)
        {
            _hub = hub;
        }

        public IEnumerable HUB
        {
            get { return _hub; }
            set { _hub = value == null ? null : value.OfType<HUB_Status>().ToList(); }
        }
    }
}
