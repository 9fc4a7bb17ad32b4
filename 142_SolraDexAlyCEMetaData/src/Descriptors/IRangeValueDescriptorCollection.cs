using System.Collections.Generic;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// The values of a range-value list.
    /// </summary>
    public interface IRangeValueDescriptorCollection : ICollection<IRangeValueDescriptor>
    {
    }
}
