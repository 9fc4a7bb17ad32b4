/*
 * Carries the names, paths and mapping hash that EdmGen.GenerateViews fills in after writing the
 * view XML, for generating the matching view class.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Edmx
{
    public class ViewClassParameter
    {
        public string ContextTypeName { get; set; }
        public string MappingHashValue { get; set; }
        public string ViewClassName { get; set; }
        public string ViewClassLocation { get; set; }
        public string XmlViewNamespace { get; set; }
        public string XmlViewFileName { get; set; }
        public string XmlViewName { get; set; }
    }
}
