/*
 * Reports whether a message context exists and returns that context.
 */
namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IMessageContextService
    {
        bool HasMessageContext();

        IMessageContext MessageContext();
    }
}
