/*
 * Maps the IndirizzoCO entity to IndirizzoCODTO and back with AutoMapper, renaming the two
 * complete-address fields in each direction. On the way back, the entity is flagged IsInMapping
 * while members are written, the DTO's TipologieIndirizzi collection goes through a nested
 * resolver, and then UpdateExternalRelations runs.
 */
using SolraDex.AlyCE.Services.Common.Profiles;
using System.Collections.Generic;
using System.Collections;
using System.Linq.Expressions;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using AutoMapper;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.CO_TabelleModulo.Profiles
{
	public class IndirizzoCODTOProfile : BaseProfile
	{   
		public IndirizzoCODTOProfile(): base()
		{    
            var IndirizzoCOToIndirizzoCODTO = CreateMap<IndirizzoCO, IndirizzoCODTO>();
            IndirizzoCOToIndirizzoCODTO.ForMember(dto => dto.IndirizzoCompleto, expr => expr.MapFrom(entity => entity.Indirizzocomp));
            IndirizzoCOToIndirizzoCODTO.ForMember(dto => dto.IndirizzoCompleto2, expr => expr.MapFrom(entity => entity.Indirizzocomp2));
            IndirizzoCOToIndirizzoCODTO.ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
                                       .ForMember(entity => entity.Indirizzocomp, expr => expr.MapFrom(dto => dto.IndirizzoCompleto))
                                       .ForMember(entity => entity.Indirizzocomp2, expr => expr.MapFrom(dto => dto.IndirizzoCompleto2))
                                       .ForMember(entity => entity.TipologieIndirizzi, expr => expr.ResolveUsing<TipologiaIndirizzoCOSetResolver, IEnumerable<IDTO>>(src => src.TipologieIndirizzi))
                                       .AfterMap((dto, entity) =>
                                       {
                                           ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                                           UpdateExternalRelations(dto, entity);
                                       });
        }

        /// <summary>
        /// The resolver is private and nested, so only this profile can use it. Its body is empty,
        /// and all of its behaviour comes from BaseEntitySetResolver, given the set type and its
        /// element type.
        /// </summary>
        private class TipologiaIndirizzoCOSetResolver : BaseEntitySetResolver<TipologiaIndirizzoCOSet, TipologiaIndirizzoCO>
        { }
    }
}
