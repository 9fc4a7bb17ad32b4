/*
 * Plain settable record linking a principal DTO to a related DTO, naming the principal navigation
 * property on the DTO and on the entity, plus an external flag.
 */
namespace SolraDex.AlyCE.MetaData.MetaData.Services
{
	public class MetaDTORelation
	{
		public string PrincipalDTOName { get; set; }
		public string RelatedDTOName { get; set; }
		public string DTOPrincipalNavigationPropertyName { get; set; }
		public string EntityPrincipalNavigationPropertyName { get; set; }
		public bool IsExternal { get; set; }
	}
}
