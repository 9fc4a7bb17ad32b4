/*
 * A sessionful WCF duplex contract. StartSession is the only initiating operation, so a session
 * must open with it. OnMessage may then be called any number of times, and EndSession closes the
 * session. All calls are one-way, so results come back only through NotifyMessage on the callback.
 */
using System.ServiceModel;

namespace SolraDex.AlyCE.UI.Shared.Services
{
    /// <summary>
    /// Interfaccia del servizio chiamato da AlySrv
    /// </summary>
    [ServiceContract(
        Name = "AlyanteCoreService",
        Namespace = "WCFAlyanteCoreService",
        SessionMode = SessionMode.Required
        , CallbackContract = typeof(IAlyanteMessageServiceCallback)
    )]
    public interface IAlyanteSessionService
    {
        [OperationContract(IsOneWay = true, IsInitiating = true)]
        void StartSession(string sessionId, string message);

        [OperationContract(IsOneWay = true, IsInitiating = false, IsTerminating = true)]
        void EndSession();

        [OperationContract(IsOneWay = true, IsInitiating = false)]
        void OnMessage(string message);
    }

    public interface IAlyanteMessageServiceCallback
    {
        [OperationContract(IsOneWay = true)]
        void NotifyMessage(string sessionId, string message);
    }
}
