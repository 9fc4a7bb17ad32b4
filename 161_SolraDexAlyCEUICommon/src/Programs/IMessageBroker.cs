/*
 * Single method for dispatching a ProteoMessage.
 */
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Programs
{
    public interface IMessageBroker
    {
        void SendMessage(ProteoMessage msg);
    }
}
