/*
 * Event signature that carries a session id and a plain string message.
 */
namespace SolraDex.AlyCE.UI.Common.Main
{
    public delegate void NotifyMessageEventHandler(string sessionId, string message);
}
