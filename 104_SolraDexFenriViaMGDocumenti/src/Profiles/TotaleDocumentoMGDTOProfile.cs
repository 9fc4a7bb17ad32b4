/*
 * Maps TotaleDocumentoMG to TotaleDocumentoMGDTO and back. Two members differ in name and are
 * paired explicitly, and all other members match by name.
 */
namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.FenriVia.MG_Documenti.DTO;

    public class TotaleDocumentoMGDTOProfile : BaseProfile
    {
        public TotaleDocumentoMGDTOProfile()
        {
            // Rules before ReverseMap set the entity-to-DTO direction: Totcosto fills TotaleCosto,
            // and Totapagare fills TotalePagare.
            CreateMap<TotaleDocumentoMG, TotaleDocumentoMGDTO>()
                .ForMember(dto => dto.TotaleCosto, expr => expr.MapFrom(entity => entity.Totcosto))
                .ForMember(dto => dto.TotalePagare, expr => expr.MapFrom(entity => entity.Totapagare))
                .ReverseMap()
                .BeforeMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .ForMember(entity => entity.Totcosto, expr => expr.MapFrom(dto => dto.TotaleCosto))
                .ForMember(entity => entity.Totapagare, expr => expr.MapFrom(dto => dto.TotalePagare))
                .AfterMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    UpdateExternalRelations(dto, entity);
                });
        }
    }
}
