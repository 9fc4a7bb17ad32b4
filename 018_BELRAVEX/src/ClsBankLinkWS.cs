/*
 * Declares the COM contract, all as IDispatch interfaces, for a bank-link web service client and
 * the data objects it exchanges. _ICLS_BANKLINKWS combines settable configuration (credentials,
 * four endpoint addresses, a hub id) with the service operations and with helpers for hashing,
 * decompression and Base64. Operations keyed by a hub id either return a string or fill a
 * caller-supplied object passed by ref. Login reports its result and its error text the same way.
 * The remaining interfaces describe the properties of those request and response objects, so COM
 * clients can read and set them by name.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using SolraDex.Alyante.Security;

using System.Runtime.InteropServices;

using RestSharp;
using ICSharpCode.SharpZipLib.GZip;
using System.IO.Compression;

using System.Security.Cryptography;

namespace BELRAVEX
{
    /// <summary>
    /// ComVisible with InterfaceIsIDispatch makes COM clients bind these members late, by name and
    /// dispatch id, so renaming or removing a member breaks existing callers even though the .NET
    /// build still succeeds.
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICLS_BANKLINKWS 
    {

        // proprietà per configurazioni
        string Password { get; set; }
        string Username { get; set; }
        string Endpoint_login { get; set; }
        string Endpoint_regV3 { get; set; }
        string Endpoint_b2bread { get; set; }
        string Endpoint_b2bwrite { get; set; }
        string HubId { get; set; }


        /// <summary>
        /// All three arguments are ref, so a COM caller passes in its own request, response and
        /// error variables and reads the filled response and error text back after the call.
        /// </summary>
        void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error);
        string BankLink_UploadRequest(BankLinkUploadRequest BankLinkUploadRequest);
        /// <summary>
        /// The result comes back through the ref object instead of a return value; the caller
        /// supplies the variable that receives it, as in the status call below.
        /// </summary>
        void BankLink_PaymentTransactionWithHubId(string hubId, ref PaymentTransactionHuidDTO PT_response);
        string BankLink_GetFileWithHubId(string hubId);
        void BankLink_GetStatusWithHubId(string hubId, ref PaymentFileHuidDTO PT_response);
        /// <summary>
        /// Unlike the hub id calls, this one returns its result object directly, typed as the
        /// dispatch interface so COM sees only that interface's members.
        /// </summary>
        _PaymentTransactionsResponseDTO BankLink_AllPaymentTransactions(PaymentTransactionsRequestDTO PT_request);

        string getHashSha256(string text);
        string DeCompress(string text);
        string DecodeBase64(string text);
        /// <summary>
        /// Only this helper works on raw bytes; the others take and return strings.
        /// </summary>
        byte[] base64Bynary(byte[] file);
    }

    /// <summary>
    /// BankLinkUploadRequest
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _BankLinkUploadRequest
    {
        string transmitterId { get; set; }
        string senderId { get; set; }
        string content { get; set; }
        string fileName { get; set; }
        string batchId { get; set; }
        string packageId { get; set; }
        string annotation { get; set; }
        string iban { get; set; }
        string type { get; set; }
    }

    /// <summary>
    /// TransactionPart
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _TransactionPart
    {
        /// <summary>
        /// Amounts here are integers, whereas the amount of _PaymentTransactionHuidDTO is a double,
        /// so values move between them only with a conversion.
        /// </summary>
        int amount { get; set; }
        int netAmount { get; set; }
        string currency { get; set; }
        string description { get; set; }
    }

    /// <summary>
    /// CounterParty
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _CounterParty
    {
        string companyName { get; set; }
        string itemId { get; set; }
        string privatePartyId { get; set; }
        string taxId { get; set; }
        string vatNumber { get; set; }
    }

    /// <summary>
    /// DocumentsReference
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DocumentsReference
    {
        string type { get; set; }
        string hubId { get; set; }
        string documentDate { get; set; }
        string documentNumber { get; set; }
    }

    /// <summary>
    /// PaymentTransactionHuidDTO
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _PaymentTransactionHuidDTO
    {
        string id { get; set; }
        string batchId { get; set; }
        string ownerId { get; set; }
        string source { get; set; }
        string transactionType { get; set; }
        string sia { get; set; }
        string cbiReason { get; set; }
        string tsPayReason { get; set; }
        string transactionStatus { get; set; }
        string transactionDate { get; set; }
        string valueDate { get; set; }
        double amount { get; set; }
        string currency { get; set; }
        string description { get; set; }
        string iban { get; set; }
        string abi { get; set; }
        string maskedPan { get; set; }
        string tsPayTransactionId { get; set; }
        string tsPayAccountId { get; set; }
        string tsPayCreatedAt { get; set; }
        string tsPayUpdatedAt { get; set; }
        /// <summary>
        /// Exposed as a non-generic IEnumerable because generic collection types cannot be made
        /// visible to COM; this contract does not fix the element type.
        /// </summary>
        System.Collections.IEnumerable reconciliationHints { get; set; }
        string lastTimestamp { get; set; }
        Links _links { get; set; }
    }

    /// <summary>
    /// PaymentTransactionsDTO
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _PaymentTransactionsDTO
    {
        Embedded _embedded { get; set; }
        Links _links { get; set; }
        Page page { get; set; }
    }

    /// <summary>
    /// PaymentTransactionsResponseDTO
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _PaymentTransactionsResponseDTO
    {
        /// <summary>
        /// Get-only, so COM clients can read and enumerate the transactions but never replace the
        /// collection; totalTransactions stays writable.
        /// </summary>
        System.Collections.IEnumerable OutData { get;}
        int totalTransactions { get; set; }
    }

    /// <summary>
    /// PaymentFileHuidDTO
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _PaymentFileHuidDTO
    {
        string hubId { get; set; }
        string lastTimestamp { get; set; }
        /// <summary>
        /// createdAt is the one DateTime here; the other time values, such as lastTimestamp, are
        /// strings.
        /// </summary>
        DateTime createdAt { get; set; }
        string transmitterId { get; set; }
        string fileType { get; set; }
        string senderId { get; set; }
        string ownerId { get; set; }
        string batchId { get; set; }
        string packageId { get; set; }
        string annotation { get; set; }
        string fileHash { get; set; }
        string fileName { get; set; }
        string appName { get; set; }
        string iban { get; set; }
        int defaultReasons { get; set; }
        int resolvedReasons { get; set; }
        int totalTransaction { get; set; }
        string currentStatusName { get; set; }
        HUB_Status lastHubStatus { get; set; }
        Links _links { get; set; }
        Status status { get; set; }
    }

    /// <summary>
    /// HUB_Status
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _HUB_Status
    {
        string timestamp { get; set; }
        string name { get; set; }
        string description { get; set; }
    }

    /// <summary>
    /// Status
    /// </summary>
    [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _Status
    {
        System.Collections.IEnumerable HUB { get; set; }
    }

}
