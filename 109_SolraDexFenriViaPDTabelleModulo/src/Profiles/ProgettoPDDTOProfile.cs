/*
 * Registers the AutoMapper map from ProgettoPD to ProgettoPDDTO and its reverse. When a DTO is
 * mapped onto an entity, IsInMapping is held true during the copy and the Nodi collection goes
 * through NodoPDSetResolver. Afterwards the flag is cleared and UpdateExternalRelations runs.
 */
using SolraDex.AlyCE.DomainModel;
    using AutoMapper;
    using System.Collections.Generic;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.AlyCE.Services.Common.Resolvers;
    using SolraDex.Alyante.PD_TabelleModulo;
    using SolraDex.FenriVia.PD_TabelleModulo.DTO;

namespace SolraDex.FenriVia.PD_TabelleModulo.Profiles {
    #region PROGETTOPD
   
    public class ProgettoPDDTOProfile : BaseProfile {
        public ProgettoPDDTOProfile()
            : base() {
            CreateMap<ProgettoPD, ProgettoPDDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .ForMember(entity => entity.Nodi, expr => expr.ResolveUsing<NodoPDSetResolver, IEnumerable<IDTO>>(src => src.Nodi))
                .AfterMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    this.UpdateExternalRelations(dto, entity);
                });
        }
        
        /// <summary>
        /// Adds nothing to BaseEntitySetResolver. It only fixes the set type NodoPDSet and element
        /// type NodoPD, which are used to fill the entity's Nodi from the DTO's Nodi.
        /// </summary>
        private class NodoPDSetResolver
            : BaseEntitySetResolver<NodoPDSet, NodoPD> {

        }
    }
    #endregion    
}
