using System.Runtime.InteropServices;

// Missing own code, written from _ICLS_INVTRADWS and TradedInvoicesRequestDTO: the COM interfaces and
// the login, service-status and overview DTOs. Property names are the JSON names.
namespace VELBEBEX
{
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _TradedInvoicesRequestDTO
    {
        string token { get; set; }
        string supplierAlbenixId { get; set; }
        string modifiedSince { get; set; }
        string after { get; set; }
        string first { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _LoginRequestDTO
    {
        string versioneservizio { get; set; }
        string aziendaId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class LoginRequestDTO : _LoginRequestDTO
    {
        public string versioneservizio { get; set; } = "";
        public string aziendaId { get; set; } = "";
        public string idCorrelation { get; set; } = "";
        public string idRequest { get; set; } = "";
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

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class LoginResponseDTO : _LoginResponseDTO
    {
        public string accessToken { get; set; }
        public string refreshToken { get; set; }
        public string token { get; set; }
        public string albenixId { get; set; }
        public string idCorrelation { get; set; }
        public string idRequest { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ServiceStatusRequestDTO
    {
        string token { get; set; }
        string supplierAlbenixId { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class ServiceStatusRequestDTO : _ServiceStatusRequestDTO
    {
        public string token { get; set; } = "";
        public string supplierAlbenixId { get; set; } = "";
    }

    /// <summary>
    /// Whether the supplier's trading service is active, and its state as the service names it.
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ServiceStatusResponseDTO
    {
        bool active { get; set; }
        string status { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class ServiceStatusResponseDTO : _ServiceStatusResponseDTO
    {
        public bool active { get; set; }
        public string status { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _OverviewRequestDTO
    {
        string token { get; set; }
        string supplierAlbenixId { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class OverviewRequestDTO : _OverviewRequestDTO
    {
        public string token { get; set; } = "";
        public string supplierAlbenixId { get; set; } = "";
    }

    /// <summary>
    /// Totals of the supplier's traded invoices; amounts stay text, as in TradedInvoicesResponse.
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _OverviewResponseDTO
    {
        int tradedInvoices { get; set; }
        string tradedAmount { get; set; }
        string downPaymentAmount { get; set; }
        string estimatedBalance { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class OverviewResponseDTO : _OverviewResponseDTO
    {
        public int tradedInvoices { get; set; }
        public string tradedAmount { get; set; }
        public string downPaymentAmount { get; set; }
        public string estimatedBalance { get; set; }
    }
}
