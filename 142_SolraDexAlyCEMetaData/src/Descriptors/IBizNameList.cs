using System.Collections.Generic;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// The names of the business objects that handle an entity.
    /// </summary>
    public interface IBizNameList : IList<string>
    {
    }
}
