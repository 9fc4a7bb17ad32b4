/*
 * Delegate that produces a T from any number of arguments; it is covariant in T.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    public delegate T ObjectActivator<out T>(params object[] args);
}
