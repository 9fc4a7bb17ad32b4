/*
 * Declares the client callback through which the service pushes a text message for a session; each
 * call is one-way, so the service waits for no reply.
 */
using System.ServiceModel;

namespace SolraDex.Proteo.Shared.Services
{

    public interface IAlyanteMessageServiceCallback
    {
        #region Interface definition

        [OperationContract(IsOneWay = true)]
        void NotifyMessage(string sessionId, string message);
        #endregion
    }
}
