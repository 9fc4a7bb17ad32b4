/*
 * Reports a message at a priority, which is Info unless one is given.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Output
{
    public interface IOutputManager
    {
        void Inform(string message, PriorityLevel priority = PriorityLevel.Info);
    }
}
