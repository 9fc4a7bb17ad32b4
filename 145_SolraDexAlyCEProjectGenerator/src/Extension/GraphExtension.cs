using QuikGraph;
using System;
using System.ComponentModel;
using System.Linq;

namespace SolraDex.AlyCE.ProjectGenerator.Extension
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class GraphExtension
    {
        /// <summary>
        /// Gets a value that indicates whether the graph contains any vertex matching the specified predicate.
        /// </summary>
        /// <returns>true if vertex exist; otherwise, false.</returns>
        public static bool ContainsVertex<TVertex, TEdge>(this AdjacencyGraph<TVertex, TEdge> graph, Func<TVertex, bool> predicate)
            where TEdge : IEdge<TVertex>
        {
            // Scans every vertex, so the cost grows linearly with the graph size.
            return graph.Vertices.Any(predicate);
        }

        /// <summary>
        /// Gets the only one <see cref="TVertex"/> from the graph.
        /// </summary>
        /// <typeparam name="TVertex">base vertex of graph</typeparam>
        /// <typeparam name="TEdge">base edge of graph</typeparam>
        /// <param name="graph">requesting enlisted <see cref="TVertex"/> object</param>
        /// <param name="predicate">conditional for resolving expected <see cref="TVertex"/></param>
        /// <returns>Found <see cref="TVertex"/>, default if none is found, or exception if more than one matches</returns>
        public static TVertex GetVertex<TVertex, TEdge>(this AdjacencyGraph<TVertex, TEdge> graph, Func<TVertex, bool> predicate)
            where TEdge : IEdge<TVertex>
        {
            // Throws InvalidOperationException when more than one vertex matches, as the summary
            // states.
            return graph.Vertices.SingleOrDefault(predicate);
        }

        /// <summary>
        /// Tries to get the only one <see cref="TVertex"/> from the graph.
        /// </summary>
        /// <typeparam name="TVertex">base vertex of graph</typeparam>
        /// <typeparam name="TEdge">base edge of graph</typeparam>
        /// <param name="graph">requesting enlisted <see cref="TVertex"/> object</param>
        /// <param name="predicate">conditional for resolving expected <see cref="TVertex"/></param>
        /// <param name="vertex">if return true - the resolved <see cref="TVertex"/> object;  null otherwise</param>
        /// <returns>true if predicate resolve vertex from the graph; false otherwise</returns>
        public static bool TryGetVertex<TVertex, TEdge>(this AdjacencyGraph<TVertex, TEdge> graph, Func<TVertex, bool> predicate, out TVertex vertex)
            where TEdge : IEdge<TVertex>
        {
            // Still throws if several vertices match; the try form only covers the none-found
            // case.
            vertex = graph.Vertices.SingleOrDefault(predicate);
            // For value-type vertices a found default value cannot be told apart from none, and
            // the comparison with null is then always true.
            return vertex != null;
        }
    }
}
