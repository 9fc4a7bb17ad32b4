/*
 * Declares what COM clients can call on the web-service class: connection settings as read-write
 * properties, the service calls, and two helpers. Most calls hand back results and an error text
 * through ref parameters; TradedInvoices instead returns its response object.
 */
using System.Security.Cryptography;
using Newtonsoft.Json;
using System.Runtime.InteropServices;

namespace VELBEBEX
{
    /// <summary>
    /// Because the interface is IDispatch only, clients reach these members by late binding,
    /// looking each one up by name at run time.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICLS_INVTRADWS
    {
        string ConfigXML { get; set; }
        string Password { get; set; }
        string Username { get; set; }
        string Endpoint_login { get; set; }
        string Endpoint_regV3 { get; set; }
        string Endpoint_read { get; set; }
        bool WriteRequest { get; set; }
        bool WriteResponse { get; set; }
        string PathRequest { get; set; }
        string PathResponse { get; set; }


        // Metodi esposti da interfaccia.

        void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error);
        void Login_cf(ref string versioneservizio, ref string token, ref string error);
        void ServiceStatus(ref ServiceStatusRequestDTO ReqObj, ref ServiceStatusResponseDTO RespObj, ref string error);
        void Overview(ref OverviewRequestDTO ReqObj, ref OverviewResponseDTO RespObj, ref string error);

        _TradedInvoicesResponseDTO TradedInvoices(ref TradedInvoicesRequestDTO ReqObj, ref string error);
        

        // Helper Methods
        string getHashSha256(string text);
        byte[] base64Bynary(byte[] file);
    }
}
