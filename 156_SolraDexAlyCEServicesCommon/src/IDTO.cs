/*
 * Base contract for cloneable transfer objects that carry extension data.
 */
using System;

namespace SolraDex.AlyCE.Services.Common
{
    public interface IDTO : ICloneable
    {
        ExtensionInfo ExtensionData { get; }
    }
}
