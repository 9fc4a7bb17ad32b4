/*
 * Runs a depth-first search over a project dependency graph and turns its callbacks into two
 * events: one for each project once everything reachable from it has finished, and one for each
 * edge that closes a cycle.
 */
using QuikGraph;
using QuikGraph.Algorithms.Search;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Dependency
{
    public class ProjectDependencyGraph<T> : AdjacencyGraph<T, Edge<T>> { }
    public class ProjectBuildAlgorithm<T>
    {
        private readonly DepthFirstSearchAlgorithm<T, Edge<T>> _dfs;

        public ProjectBuildAlgorithm(ProjectDependencyGraph<T> dependencyGraph)
        {
            _dfs = new DepthFirstSearchAlgorithm<T, Edge<T>>(dependencyGraph);
        }

        public void Compute()
        {
            // Handlers are attached for one search only and removed afterwards, so calling Compute
            // again doesn't report each vertex twice.
            _dfs.BackEdge += OnCircularDependency;
            _dfs.FinishVertex += OnNextNode;
            _dfs.Compute();
            _dfs.FinishVertex -= OnNextNode;
            _dfs.BackEdge -= OnCircularDependency;
        }

        public event EdgeAction<T, Edge<T>> CircularDependency;
        public void OnCircularDependency(Edge<T> e)
        {
            var eh = CircularDependency;
            if (eh != null)
                eh(e);
        }
        public event VertexAction<T> NextNode;
        public void OnNextNode(T vertex)
        {
            var eh = NextNode;
            if (eh != null)
                eh(vertex);
        }
    }

}
