/*
 * Declares a parameter contract: an Id and a Value, serialized as XML.
 */
using System.Xml.Linq;

namespace SolraDex.AlyCE.Query
{
    public interface IQueryDescriptorParameter : IXmlSerializable
    {
        string Id { get; }
        object Value { get; }
    }
}
