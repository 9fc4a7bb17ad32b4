using System;

namespace SolraDex.AlyCE.Services.Common.Attributes
{
    /// <summary>
    /// Names the tables a lookup manager reads its detail rows from.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class DetailsSourceAttribute : Attribute
    {
        public DetailsSourceAttribute(Type[] sources)
        {
            Sources = sources;
        }

        public Type[] Sources { get; private set; }
    }

    /// <summary>
    /// Names the types whose members a lookup manager maps its parameters from.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ParamsMappingSourceAttribute : Attribute
    {
        public ParamsMappingSourceAttribute(Type[] sources)
        {
            Sources = sources;
        }

        public Type[] Sources { get; private set; }
    }
}
