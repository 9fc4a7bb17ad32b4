using System.Collections;
using System.Runtime.InteropServices;

// Missing own code, written from the DTO classes that implement these COM interfaces and from
// _ICLS_BILANCIWS, which hands the response DTOs back.
namespace RALRAREN
{
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _LoginRequestDTO
    {
        string versioneservizio { get; set; }
        string aziendaId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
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
    public interface _InfoResponseDTO
    {
        string name { get; set; }
        string startTime { get; set; }
        string version { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _FinStatInsRequestDTO
    {
        string token { get; set; }
        string transmitterId { get; set; }
        string itemId { get; set; }
        string document { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _FinStatInsResponseDTO
    {
        string id { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _FinStatDelRequestDTO
    {
        string token { get; set; }
        string transmitterId { get; set; }
        string itemId { get; set; }
        string statementId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _TreasuryDataInsRequestDTO
    {
        string token { get; set; }
        string transmitterId { get; set; }
        string itemId { get; set; }
        string statementId { get; set; }
        string document { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _TreasuryDataInsResponseDTO
    {
        string id { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _AnalysesRequestDTO
    {
        string token { get; set; }
        string ownerId { get; set; }
        string itemId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _AnalysesResponse
    {
        string id { get; set; }
        string closingDate { get; set; }
        short monthsNumber { get; set; }
        string dataSource { get; set; }
        bool treasuryDataAvailable { get; set; }
    }

    /// <summary>
    /// The analyses found, one AnalysesResponse each.
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _AnalysesResponseDTO
    {
        IEnumerable OutData { get; }
        int totalRows { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _SitCont1RequestDTO
    {
        string content { get; set; }
        string appClientName { get; set; }
        string apiKey { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _SitCont2RequestDTO
    {
        string content { get; set; }
        string appClientName { get; set; }
        string apiKey { get; set; }
    }

    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _SitContFullRequestDTO
    {
        string content { get; set; }
        string appClientName { get; set; }
        string apiKey { get; set; }
    }

    /// <summary>
    /// The service's answer to a SitCont call: the rendered report as base64 (see Base64ToPDF).
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _SitContResponseDTO
    {
        string content { get; set; }
    }
}
