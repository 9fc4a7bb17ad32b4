/*
 * Yields one task for each options section present in the context, in a fixed order: code
 * generation, EDMX generation, build, then unit test execution. This order lets the unit test task
 * reuse the CandidateProjects list stored by the build task.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Utils;


namespace SolraDex.AlyCE.ProjectGenerator.Tasks
{
    internal static class TaskFactory
    {
        public static IEnumerable<ITask> GetTasks(GenerationContext context)
        {
            // Because this is an iterator, the check runs when enumeration starts, not when
            // GetTasks is called.
            Check.NotNull(context, null);

            if (context.Options.CodeGenerationOptions != null)
                yield return new ApplicationGenerationTask();  //code generation tasks

            if (context.Options.ContextGenerationOptions != null)
                yield return new EdmxGenerationTask();  //EDMX Generator tasks

            if (context.Options.BuildOptions != null)
                yield return new BuildTask();  //Build task

            if (context.Options.TestOptions != null)
                yield return new UnitTestExecutorTask();  //Unit test execution task
        }
    }
}
