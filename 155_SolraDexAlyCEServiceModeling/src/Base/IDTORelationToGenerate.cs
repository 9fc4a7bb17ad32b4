/*
 * Describes one entity navigation relation to include in a DTO, with related entity, external flag
 * and mandatory status.
 */
namespace SolraDex.AlyCE.ServiceModeling.Base
{
    public interface IDTORelationToGenerate
    {
        bool IncludeInDTO { get; set; }
        string EntityPrincipalNavigationPropertyName { get; set; }
        string DTOPrincipalNavigationPropertyName { get; set; }
        bool IsExternal { get; set; }
        string RelatedEntityName { get; set; }
        bool IsRelationMandatory { get; }
        string MandatoryDescription { get; }


    }
}
