/*
 * Declares the duplex WCF contract for a client session, and it requires a binding that supports
 * sessions. StartSession must be the first call, OnMessage can follow any number of times, and
 * EndSession closes the session. Every operation is one-way, so results come back only through
 * IAlyanteMessageServiceCallback.
 */
using System.ServiceModel;

namespace SolraDex.Proteo.Shared.Services
{
    #region Declare service contract
    [ServiceContract(
        // Optional, defines namespace
        Namespace = "WCFAlyanteCoreService",
        // Optional, defines contract name
        Name = "AlyanteCoreService",
        // Optional, defines the session mode
        SessionMode = SessionMode.Required,
        CallbackContract = typeof(IAlyanteMessageServiceCallback)
        )]
    #endregion

    #region IAlyanteSessionService definition
    public interface IAlyanteSessionService
    {
        #region Interface definition
        // One-way
        [OperationContract(IsOneWay = true, IsInitiating = true)]
        void StartSession(string sessionId, string message);
        /// <summary>
        /// Because it is terminating, the session closes after this call; because it is
        /// non-initiating, it cannot open a session.
        /// </summary>
        [OperationContract(IsOneWay = true, IsInitiating =false ,IsTerminating=true)]
        void EndSession();
        /// <summary>
        /// Because it is non-initiating, the channel refuses this call until StartSession has
        /// opened the session.
        /// </summary>
        [OperationContract(IsOneWay = true, IsInitiating = false)]
        void OnMessage(string message);
        #endregion
    }
    #endregion
}
