/*
 * Checks the selected component's dependency graph for circular references and throws a
 * CircularReferenceException that lists each one found. The graph is loaded through
 * MetaDataService inside a timed scope and walked by ProjectBuildAlgorithm. After a clean walk the
 * graph is cleared and the service reset.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Model.Dependency;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using System.Threading;

namespace SolraDex.AlyCE.ProjectGenerator.Tasks
{
	internal sealed class VerifyCircularDependencyTask : ITask
	{
		private GenerationContext Context
		{
			get { return GenerationContext.Current; }
		}

		public void Execute(CancellationToken cancellationToken)
		{
			ProjectDependencyGraph<ComponentNode> projectDependencies;
			using (new WatchTimer(Context.OutputManager, "Start analyzing component dependencies.....", 
				"Analyzing component dependencies completed, elapsed {0}.....", PriorityLevel.Info, PriorityLevel.Info))
			{
				// CodeGenerationOptions must be set here, because its ComponentName selects the
				// root of the tree.
				projectDependencies = MetaDataService.BuildComponentDependencyTree(Context.Options.CodeGenerationOptions.ComponentName);
			}

			// If a cycle is found, the exception is thrown from this call, so Clear and ResetDal
			// below run only on success.
			TryBuildDependencyGraph(projectDependencies);
			projectDependencies.Clear();

			MetaDataService.ResetDal();
		}

		private static void TryBuildDependencyGraph(ProjectDependencyGraph<ComponentNode> projectDependencies)
		{

			ProjectBuildAlgorithm<ComponentNode> buildAlgorithm = new ProjectBuildAlgorithm<ComponentNode>(projectDependencies);
			List<string> exceptionMessages = new List<string>();
			// Each reported edge becomes one message; for example, an edge from A to B gives
			// "Circular reference found between project A and B".
			QuikGraph.EdgeAction<ComponentNode, QuikGraph.Edge<ComponentNode>> circularDependencyHandler
				= edge =>
				{
					string message =
						String.Format("Circular reference found between project {0} and {1}",
						edge.Source.ComponentName,
						edge.Target.ComponentName);

					exceptionMessages.Add(message);
				};
			QuikGraph.VertexAction<ComponentNode> nextNodeHandler = vertex => { };

			buildAlgorithm.CircularDependency += circularDependencyHandler;
			buildAlgorithm.NextNode += nextNodeHandler;

			buildAlgorithm.Compute();

			buildAlgorithm.CircularDependency -= circularDependencyHandler;
			buildAlgorithm.NextNode -= nextNodeHandler;

			// Messages are gathered over the whole walk and thrown together, one per line, so all
			// cycles are reported at once.
			if (exceptionMessages.Any())
				throw new CircularReferenceException(String.Join(Environment.NewLine, exceptionMessages));
		}
	}
}
