/*
 * Method model for attaching an entity: keeps the overrides passed to OverrideMethodInfo and adds
 * a NameItem string.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public class AttachEntityMethod : OverrideMethodInfo
    {
        public AttachEntityMethod(ICollection<OverrideInfo> overrides)
            : base(overrides)
        {
        }

        public string NameItem { get; set; }
    }
}
