/*
 * Exposes a collection of parameters on its implementer.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    using System.Collections.Generic;

    public interface IParameterAware
    {
        ICollection<Parameter> Parameters { get; }
    }
}
