/*
 * Binder access plus a getter for the message context service.
 */
namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IComplexControlService: IWithBinderService
    {
        IMessageContextService GetMessageContextService();
    }
}
