/*
 * Conditions for running a command: always, when there is no error, or only on error.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    public enum CommandRunCondition
    {
        Always,
        NoError,
        OnlyIfError
    }
}
