/*
 * Exposes a collection of attribute strings held by its implementer.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    using System;
    using System.Collections.Generic;

    public interface IAttributeAware
    {
        ICollection<String> Attributes { get; }    
    }
}
