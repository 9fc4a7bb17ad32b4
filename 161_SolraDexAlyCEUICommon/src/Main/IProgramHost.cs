using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Main
{
    /// <summary>
    /// Joins the start and end commands with the container role and adds the inbound and outbound
    /// message channels.
    /// </summary>
    public interface IProgramHost : IProgramHostCommand, IProgramContainer
    {
        /// <summary>
        /// Entry point for a raw message string arriving at the host.
        /// </summary>
        void OnMessage(string msg);

        /// <summary>
        /// This event is raised when core service has to send a message.
        /// </summary>
        event NotifyProteoMessageEventHandler NotifyProteoMessage;

        /// <summary>
        /// This event is raised when core service has to send a message.
        /// </summary>
        event NotifyMessageEventHandler NotifyMessage;
    }
}
