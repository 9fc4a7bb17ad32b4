/*
 * Configures AutoMapper conversions in both directions between the DocumentoCorpoMG entity and
 * DocumentoRigaMGDTO, renaming the members whose names differ between the two sides. Going back to
 * the entity, several child collections and StatoAttualeCO are built by resolvers rather than by
 * plain member copies. The entity's IsInMapping flag is set in BeforeMap and cleared in AfterMap,
 * so it is true for the whole member assignment. After that the base class's
 * UpdateExternalRelations runs on the pair.
 */
using System.Collections.Generic;
using AutoMapper;
using SolraDex.FenriVia.CO_Extendibility.DTO;
using SolraDex.FenriVia.CO_Extendibility.Resolvers;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.Services.Common.Resolvers;

namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
	/// <summary>
	/// Inherits from BaseProfile, which supplies UpdateExternalRelations, called at the end of the
	/// reverse map.
	/// </summary>
	public class DocumentoRigaMGDTOProfile : BaseProfile
	{
		/// <summary>
		/// Each nested resolver only closes BaseEntitySetResolver over one entity set type and its
		/// element type, so the reverse map can name it as a resolver type; none adds behaviour of
		/// its own.
		/// </summary>
		private class DocumentoCorpoEstesoMGSetResolver : BaseEntitySetResolver<Alyante.MG_Documenti.DocumentoCorpoEstesoMGSet, Alyante.MG_Documenti.DocumentoCorpoEstesoMG> {}
		private class DocumentoCorpoLottoMGSetResolver : BaseEntitySetResolver<Alyante.MG_Documenti.DocumentoCorpoLottoMGSet, Alyante.MG_Documenti.DocumentoCorpoLottoMG> {}
		private class DocumentoCorpoPersonalizzatoMGSetResolver : BaseEntitySetResolver<Alyante.MG_Documenti.DocumentoCorpoPersonalizzatoMGSet, Alyante.MG_Documenti.DocumentoCorpoPersonalizzatoMG> {}
		private class DocumentoCorpoProvvigioniMGSetResolver : BaseEntitySetResolver<Alyante.MG_Documenti.DocumentoCorpoProvvigioniMGSet, Alyante.MG_Documenti.DocumentoCorpoProvvigioniMG> { }
		private class DocumentoCorpoRiferimentoMGSetResolver : BaseEntitySetResolver<Alyante.MG_Documenti.DocumentoCorpoRiferimentoMGSet, Alyante.MG_Documenti.DocumentoCorpoRiferimentoMG> {}

		public DocumentoRigaMGDTOProfile()
		{
			// In the entity-to-DTO direction only the renamed members and StatoAttualeCO are
			// configured; RigaEstesa, RigaLotti and the other same-named members are matched by
			// AutoMapper's name convention. DocumentoCorpoProvvigioniMG is copied with MapFrom
			// here but rebuilt through its set resolver on the way back.
			CreateMap<Alyante.MG_Documenti.DocumentoCorpoMG, DocumentoRigaMGDTO>()
				.ForMember(dto => dto.CodIva, expr => expr.MapFrom(entity => entity.CodIvaCO))
				.ForMember(dto => dto.CodIvaEff, expr => expr.MapFrom(entity => entity.CodIvaCOEff))
				.ForMember(dto => dto.DocumentoRigaCOINMG, expr => expr.MapFrom(entity => entity.DocumentoCorpoCOINMG))
				.ForMember(dto => dto.DocumentoRigaProgettiMG, expr => expr.MapFrom(entity => entity.DocumentoCorpoProgettiMG))
				.ForMember(dto => dto.DocumentoRigaProvvigioniMG, expr => expr.MapFrom(entity => entity.DocumentoCorpoProvvigioniMG))
				.ForMember(dto => dto.DocumentoRigaRateiMG, expr => expr.MapFrom(entity => entity.DocumentoCorpoRateiMG))
				.ForMember(dto => dto.StatoAttualeCO, expr => expr.ResolveUsing<StatoAttualeDTOResolver, Alyante.CO_Extendibility.StatoAttualeCO>(entity => entity.StatoAttualeCO))
				.ReverseMap()
					.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
					.ForMember(entity => entity.CodIvaCO, expr => expr.MapFrom(dto => dto.CodIva))
					.ForMember(entity => entity.CodIvaCOEff, expr => expr.MapFrom(dto => dto.CodIvaEff))
					.ForMember(entity => entity.DocumentoCorpoCOINMG, expr => expr.MapFrom(dto => dto.DocumentoRigaCOINMG))
					.ForMember(entity => entity.DocumentoCorpoProgettiMG, expr => expr.MapFrom(dto => dto.DocumentoRigaProgettiMG))
					.ForMember(entity => entity.DocumentoCorpoProvvigioniMG, expr => expr.ResolveUsing<DocumentoCorpoProvvigioniMGSetResolver, IEnumerable<IDTO>>(dto => dto.DocumentoRigaProvvigioniMG))
					.ForMember(entity => entity.DocumentoCorpoRateiMG, expr => expr.MapFrom(dto => dto.DocumentoRigaRateiMG))
					.ForMember(entity => entity.RigaEstesa, expr => expr.ResolveUsing<DocumentoCorpoEstesoMGSetResolver, IEnumerable<IDTO>>(dto => dto.RigaEstesa))
					.ForMember(entity => entity.RigaLotti, expr => expr.ResolveUsing<DocumentoCorpoLottoMGSetResolver, IEnumerable<IDTO>>(dto => dto.RigaLotti))
					.ForMember(entity => entity.RigaPersonalizzata, expr => expr.ResolveUsing<DocumentoCorpoPersonalizzatoMGSetResolver, IEnumerable<IDTO>>(dto => dto.RigaPersonalizzata))
					.ForMember(entity => entity.RigaRiferimenti, expr => expr.ResolveUsing<DocumentoCorpoRiferimentoMGSetResolver, IEnumerable<IDTO>>(dto => dto.RigaRiferimenti))
					.ForMember(entity => entity.StatoAttualeCO, expr => expr.ResolveUsing<StatoAttualeCOResolver, StatoAttualeDTO>(dto => dto.StatoAttualeCO))
					.AfterMap((dto, entity) =>
					{
						((IEntityWithMappingCapabilities)entity).IsInMapping = false;

						// Runs only after the flag has been cleared, so it sees the entity with
						// IsInMapping false and every mapped member, child sets included, already
						// assigned.
						base.UpdateExternalRelations(dto, entity);
					});
		}
	}
}
