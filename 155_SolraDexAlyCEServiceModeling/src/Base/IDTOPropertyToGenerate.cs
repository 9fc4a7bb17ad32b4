/*
 * Describes one entity property to copy into a DTO, with its DTO name and mandatory status.
 */
namespace SolraDex.AlyCE.ServiceModeling.Base
{
    public interface IDTOPropertyToGenerate
    {
        bool IncludeInDTO { get; set; }
        string EntityPropertyName { get; set; }
        string DTOPropertyName { get; set; }
        bool IsPropertyMandatory { get; }
        string MandatoryDescription { get; }

    }
}
