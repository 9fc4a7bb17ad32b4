/*
 * Documentation made of fragments, where AddFragment either builds a fragment of the given type
 * from a string, with optional escaping, or adds an instance.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    using System.Collections.Generic;

    public interface IDocumentation
    {
        IEnumerable<IDocumentationFragment> Fragments { get; }
        void AddFragment<TFragment>(string value, bool escape = false) where TFragment : IDocumentationFragment, new();
        void AddFragment<TFragment>(TFragment value) where TFragment : IDocumentationFragment, new();
    }
}
