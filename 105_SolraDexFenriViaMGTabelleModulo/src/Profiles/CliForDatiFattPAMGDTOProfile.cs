/*
 * Configures AutoMapper between the CliForDatiFattPAMG entity and its DTO both ways; mapping a DTO
 * onto an entity raises the entity's IsInMapping flag while members are copied, then lowers it and
 * hands both objects to the base profile's UpdateExternalRelations.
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
    public class CliForDatiFattPAMGDTOProfile : BaseProfile
    {
        public CliForDatiFattPAMGDTOProfile()
        {
            IMappingExpression<CliForDatiFattPAMG, CliForDatiFattPAMGDTO> map = CreateMap<CliForDatiFattPAMG, CliForDatiFattPAMGDTO>();
            // The target entity must implement IEntityWithMappingCapabilities, otherwise this cast
            // throws before any member is copied.
            IMappingExpression<CliForDatiFattPAMGDTO, CliForDatiFattPAMG> reverseMap = map.ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true);
            Action<CliForDatiFattPAMGDTO, CliForDatiFattPAMG> afterMap = (dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                base.UpdateExternalRelations(dto, entity);
            };
            reverseMap.AfterMap(afterMap);
        }
    }
}
