/*
 * Lets a module add its own registrations to a given container.
 */
namespace SolraDex.AlyCE.Shared.IoC
{
    public interface IIoCRegistration
    {
        void Register(IIoCContainer container);
    }
}
