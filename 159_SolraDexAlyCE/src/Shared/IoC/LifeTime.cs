/*
 * Instance lifetimes for registrations: default, singleton or transient.
 */
namespace SolraDex.AlyCE.Shared.IoC
{
    public enum LifeTime
    {
        Default = 0,
        Singleton = 1,
        Transient = 2
    }
}
