/*
 * Declares the dual COM interfaces that COM clients use to reach the identity client and to read
 * the result of a status check. The fixed Guid values and DispId numbers form the binary contract,
 * so clients built against them rely on both staying as they are.
 */
using System;
using System.Runtime.InteropServices;

namespace SolraDex.Alyante.TSIDclient
{
    /// <summary>
    /// TSIDclient exposes only this interface to COM. Late-bound callers invoke members by DispIds
    /// 1 to 15, so inserting or renumbering members breaks them.
    /// </summary>
    [Guid("336ea0e0-58c9-4b5e-ba25-2c6b3e503314")]
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ITSIDClient
    {
        [DispId(1)]
        TSIDclient.RESULT CheckService();

        [DispId(2)]
        TSIDclient.RESULT OfflineAuth(string user, string password);

        [DispId(3)]
        TSIDclient.RESULT OnlineAuth(string user, string password);
        
        [DispId(4)]
        int GetErrorMessage(TSIDclient.RESULT result, out string buffer);

        [DispId(5)]
        TSIDclient.RESULT GetUserData(string email, string password, TSIDclient.UserDataParam param, out string buffer);

        [DispId(6)]
        VerifyStatusOutcome VerifyStatus(string email, string usercode, string sessiontoken, string ConnectionString);

        [DispId(7)]
        SendMessageOutcome SendMessage(string email, string usercode, string ConnectionString, TSIDclient.enm_MsgType pType, TSIDclient.enm_MsgPriority pPriority, string Description, string Subject, string Message, string RecipientList);

        [DispId(8)]
        TSIDclient.RESULT SetProxy(string url);

        [DispId(9)]
        TSIDclient.RESULT SetProxyUserPwd(string userPwd);

        [DispId(10)]
        TSIDclient.RESULT SetProxyType(TSIDclient.curl_proxytype type);

        [DispId(11)]
        TSIDclient.RESULT SetProxyAuth(TSIDclient.tsCurlAuth auth);

        [DispId(12)]
        int GetVersion();

        /// <summary>
        /// Same lookup as GetUserData, but the value comes back as a single byte instead of a
        /// string.
        /// </summary>
        [DispId(13)]
        TSIDclient.RESULT GetUserDataByte(string email, string password, TSIDclient.UserDataParam param, out byte buffer);

        [DispId(14)]
        TSIDclient.RESULT GetConsentsFile(string folder, string prefix);

        [DispId(15)]
        TSIDclient.RESULT UpdateConsents(string email, string sessionToken, int consensusOne, int consensusTwo);
    }

    /// <summary>
    /// COM view of the object VerifyStatus returns; each property is readable and writable through
    /// DispIds 1 to 3.
    /// </summary>
    [Guid("b9515290-d518-4b29-ab3b-4852b1675ccf")]
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IVerifyStatusOutcome
    {
        [DispId(1)]
        VerifyStatusOutcomeStatus Status { get; set; }

        [DispId(2)]
        VerifyStatusOutcomeRegistryStatus RegistryStatus { get; set; }

        [DispId(3)]
        VerifyStatusOutcomeError Error { get; set; }
    }
}
