/*
 * Selects Json or Xml; Json is 0 and therefore the default.
 */
namespace SolraDex.AlyCE.UI.Common.Models
{
    public enum SerializationType 
    { 
        Json,
        Xml
    };
}
