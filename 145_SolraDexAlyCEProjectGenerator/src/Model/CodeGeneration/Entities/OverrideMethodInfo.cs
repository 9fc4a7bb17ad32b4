/*
 * Abstract method model that stores the overrides collection handed in by a subclass; it keeps
 * that same reference, not a copy.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public abstract class OverrideMethodInfo : MethodInfo
    {
        protected OverrideMethodInfo(ICollection<OverrideInfo> overrides)
        {
            Overrides = overrides;
        }

        public ICollection<OverrideInfo> Overrides { get; private set; }
    }
}
