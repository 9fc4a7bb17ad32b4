/*
 * Event signature that pairs a session id with a typed ProteoMessage instead of a string.
 */
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Main
{
    public delegate void NotifyProteoMessageEventHandler(string sessionId, ProteoMessage message);
}
