/*
 * Maps UfficioPAMG to UfficioPAMGDTO and back with AutoMapper; entity-to-DTO copying has no extra
 * steps, while DTO-to-entity copying toggles IsInMapping around the copy and ends with
 * UpdateExternalRelations.
 */
using System;
using AutoMapper;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    public class UfficioPAMGDTOProfile : BaseProfile
    {
        public UfficioPAMGDTOProfile()
        {
            IMappingExpression<UfficioPAMG, UfficioPAMGDTO> map = CreateMap<UfficioPAMG, UfficioPAMGDTO>();
            // BeforeMap fires ahead of member assignment, so every property set from the DTO lands
            // while IsInMapping is true.
            IMappingExpression<UfficioPAMGDTO, UfficioPAMG> reverseMap = map.ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true);
            Action<UfficioPAMGDTO, UfficioPAMG> afterMap = (dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                base.UpdateExternalRelations(dto, entity);
            };
            reverseMap.AfterMap(afterMap);
        }
    }
}
