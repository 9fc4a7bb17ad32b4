/*
 * Abstract data-contract base shared by the output, print and query request types.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{
    [DataContract(IsReference = true)]
    public abstract class BaseStartInfo
    {
        
    }
}
