/*
 * Sets up two-way AutoMapper mapping for CodiceListinoVenditaAcquistoMG and its DTO, wrapping only
 * the reverse direction in before and after actions: the entity's IsInMapping flag is set true
 * before DTO values are written and reset afterwards.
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
    public class CodiceListinoVenditaAcquistoMGDTOProfile : BaseProfile
    {
        public CodiceListinoVenditaAcquistoMGDTOProfile()
        {
            IMappingExpression<CodiceListinoVenditaAcquistoMG, CodiceListinoVenditaAcquistoMGDTO> map = CreateMap<CodiceListinoVenditaAcquistoMG, CodiceListinoVenditaAcquistoMGDTO>();
            IMappingExpression<CodiceListinoVenditaAcquistoMGDTO, CodiceListinoVenditaAcquistoMG> reverseMap = map.ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true);
            Action<CodiceListinoVenditaAcquistoMGDTO, CodiceListinoVenditaAcquistoMG> afterMap = (dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // Runs after the flag is reset, so the entity already has IsInMapping false when
                // UpdateExternalRelations receives it together with the source DTO.
                base.UpdateExternalRelations(dto, entity);
            };
            reverseMap.AfterMap(afterMap);
        }
    }
}
