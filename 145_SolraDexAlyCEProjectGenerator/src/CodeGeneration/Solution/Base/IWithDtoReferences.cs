/*
 * A settable sequence of DTO reference names on whatever implements it.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution.Base
{
    using System.Collections.Generic;

    public interface IWithDtoReferences
    {
        IEnumerable<string> DtoReferences { get; set; }
    }
}
