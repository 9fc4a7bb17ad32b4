/*
 * Execution phases, mostly Before and After pairs around get latest, tasks, generation steps and
 * unit tests.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    public enum ExecutionContext 
    {
        /// <summary>
        /// None is the zero default; Starting is 1 and later members count up in declared order.
        /// </summary>
        None = 0,
        Starting,
        Finishing,
        BeforeGetLatest,
        AfterGetLatest,
        BeforeTaskExecution,
        AfterTaskExecution,
        BeforeApplicationGeneration,
        AfterApplicationGeneration,
        BeforeContextGeneration,
        AfterContextGeneration,
        BeforeServiceGeneration,
        AfterServiceGeneration,
        BeforeIndicatorsGeneration,
        AfterIndicatorsGeneration,
        BeforeUnitTestExecution,
        AfterUnitTestExecution        
    }
}
