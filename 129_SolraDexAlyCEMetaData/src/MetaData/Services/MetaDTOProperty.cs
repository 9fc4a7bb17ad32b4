/*
 * Plain settable record that maps one DTO property, keyed by DTO name, onto an entity property.
 */
namespace SolraDex.AlyCE.MetaData.MetaData.Services
{
	public class MetaDTOProperty
	{
		public string DTOName { get; set; }
		public string PropertyName { get; set; }
		public string EntityName { get; set; }
		public string EntityPropertyName { get; set; }
	}
}
