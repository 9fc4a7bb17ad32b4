/*
 * Declares how collections of entity structures, application events and application services
 * become XML documents, and how one attribute's XML structure is produced.
 */
using System.Collections.Generic;
using System.Xml.Linq;
using SolraDex.AlyCE.Query;
using SolraDex.FenriVia.WFO.Common;

namespace SolraDex.FenriVia.WFO.Converters
{
    public interface IStructureConverter
    {
        XDocument ConvertToStructureList(IEnumerable<EntityStructure> structures);
        XDocument ConvertToApplicationEventsList(IEnumerable<ApplicationEvent> events);
        XDocument ConvertToApplicationServicesList(IEnumerable<ApplicationService> services);
        /// <summary>
        /// Unlike the list methods, this one takes a query and conversion information and works on
        /// one named attribute.
        /// </summary>
        XDocument GetAttributeStructure(QueryDescriptor query, EntityWFOConvertionInformations infos, string attributeName);
    }
}
