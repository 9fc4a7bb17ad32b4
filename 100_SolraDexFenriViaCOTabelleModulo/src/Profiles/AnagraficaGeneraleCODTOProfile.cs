/*
 * Sets up the AutoMapper maps between the AnagraficaGeneraleCO entity and AnagraficaGeneraleCODTO
 * in both directions. Going to the DTO, Codfiscale and RagSoAnag are renamed and ExtensionData is
 * filled by ExtensionInfoResolver. The reverse map sets the entity's IsInMapping flag before
 * copying, maps the names back and fills AttributiEstesi and Indirizzi through resolvers. After
 * mapping, it clears the flag and calls UpdateExternalRelations.
 */
using System.Collections.Generic;

using AutoMapper;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.AlyCE.Services.Common.Values;
using SolraDex.AlyCE.Services.Common.ValueSources;
using SolraDex.AlyCE.Services.Common.ContextData;
using SolraDex.FenriVia.CO_Extendibility.ValueSources;
using SolraDex.FenriVia.CO_Extendibility.Resolvers;
using SolraDex.FenriVia.CO_Extendibility;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.Profiles {
  public class AnagraficaGeneraleCODTOProfile: BaseProfile	{

    /// <summary>
    /// Takes the DTO-to-entity expression built in the constructor and adds rules to that same
    /// reverse map.
    /// </summary>
    private void CustomMappings(IMappingExpression<AnagraficaGeneraleCODTO, AnagraficaGeneraleCO> expression){
      // Ignore stops AutoMapper from writing Lastchange from the DTO, so the entity keeps its own
      // value.
      expression.ForMember(entity => entity.Lastchange, expr => expr.Ignore());
    }

    public AnagraficaGeneraleCODTOProfile() {
      IMappingExpression<AnagraficaGeneraleCODTO, AnagraficaGeneraleCO> reverse = this.CreateMap<AnagraficaGeneraleCO, AnagraficaGeneraleCODTO>()
        .ForMember(dto => dto.CodiceFiscale, expr=>expr.MapFrom(entity => entity.Codfiscale))
        .ForMember(dto => dto.RagioneSociale, expr=>expr.MapFrom(entity => entity.RagSoAnag))
        .ForMember(
          dto => dto.ExtensionData,
          expr => expr.ResolveUsing<ExtensionInfoResolver>()
        )
        .ReverseMap()
        .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
        .ForMember(entity => entity.Codfiscale, expr => expr.MapFrom(dto => dto.CodiceFiscale))
        .ForMember(entity => entity.RagSoAnag, expr => expr.MapFrom(dto => dto.RagioneSociale))
        .ForMember(entity => entity.AttributiEstesi, expr=>expr.ResolveUsing<AttributiEstesiValoriCOResolver>())
        .ForMember(entity => entity.Indirizzi, expr=>expr.ResolveUsing<IndirizzoCOSetResolver, IEnumerable<IDTO>>(src => src.Indirizzi));
      // The ignore rule is added here, before the AfterMap hook is attached to the same
      // expression.
      CustomMappings(reverse);
      reverse
        .AfterMap(
          (dto, entity) => {
            ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
            // The flag is cleared first, so the entity is no longer marked as mapping when
            // relations are updated.
            this.UpdateExternalRelations(dto, entity);
        });
    }

    /// <summary>
    /// Has no members of its own, so resolving Indirizzi relies on BaseEntitySetResolver with these
    /// type arguments.
    /// </summary>
    private class IndirizzoCOSetResolver: BaseEntitySetResolver<IndirizzoCOSet, IndirizzoCO>{

    }

  }

}
