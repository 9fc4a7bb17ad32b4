/*
 * AutoMapper profile that maps a DocumentoTestataMG document-header entity to
 * DocumentoTestataMGDTO and back. The forward map renames the entity's navigation properties to
 * their DTO names, converts the current state with a resolver, and lifts Acconto and Abbuono out
 * of TotaliDocumento. The reverse map is built from the forward one with ReverseMap and then
 * overridden member by member, so that each child collection is rebuilt by a nested set resolver.
 * During a reverse mapping the entity's IsInMapping flag is true; afterwards it is cleared and
 * external relations are updated by the base profile.
 */
using System.Collections.Generic;
using AutoMapper;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.FenriVia.CO_Extendibility.Resolvers;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.FenriVia.CO_Extendibility.DTO;

namespace SolraDex.FenriVia.MG_Documenti.Profiles {

    /// <summary>
    /// Deriving from BaseProfile provides UpdateExternalRelations, which the reverse map's AfterMap
    /// calls.
    /// </summary>
    public class DocumentoTestataMGDTOProfile : SolraDex.AlyCE.Services.Common.Profiles.BaseProfile {

        public DocumentoTestataMGDTOProfile() {

            var topMapping = CreateMap<DocumentoTestataMG, DocumentoTestataMGDTO>()
                .ForMember(dto => dto.AnagraficaDocumentoDitta, expr => {
                    expr.MapFrom(entity => entity.AnagraficaDocumentoDittaMG);
                })
                .ForMember(dto => dto.CodIva, expr => {
                    expr.MapFrom(entity => entity.CodIvaCO);
                })
                .ForMember(dto => dto.Righe, expr => {
                    expr.MapFrom(entity => entity.RigheDocumento);
                })
                .ForMember(dto => dto.Sede, expr => {
                    expr.MapFrom(entity => entity.SedeCO);
                })
                .ForMember(dto => dto.StatoAttuale, expr => {
                    // The state is converted by StatoAttualeDTOResolver rather than MapFrom; the
                    // resolver receives only the StatoAttualeCO value, not the whole entity.
                    expr.ResolveUsing<StatoAttualeDTOResolver, StatoAttualeCO>(
                        entity => entity.StatoAttualeCO
                    );
                });

            // The forward extras are added before ReverseMap is called, so they are part of the
            // map that gets inverted; the reverse overload is applied separately further down.
            CustomMappings(topMapping);

            // BeforeMap sets IsInMapping before any member is copied, so entity logic can tell a
            // mapping is in progress; the cast throws InvalidCastException if the target entity
            // does not implement IEntityWithMappingCapabilities.
            var reverseMapping = topMapping.ReverseMap()
                .BeforeMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .ForMember(entity => entity.AnagraficaDocumentoDittaMG, expr => {
                    expr.MapFrom(dto => dto.AnagraficaDocumentoDitta);
                })
                .ForMember(entity => entity.CodIvaCO, expr => {
                    expr.MapFrom(dto => dto.CodIva);
                })
                .ForMember(entity => entity.DocumentoTestataAgentiMG, expr => {
                    // Every child collection in the reverse direction is read from the DTO as
                    // IEnumerable<IDTO> and turned into the matching entity set by one of the
                    // nested resolvers, instead of being copied element by element by AutoMapper.
                    expr.ResolveUsing<
                        DocumentoTestataAgentiMGSetResolver,
                        IEnumerable<IDTO>
                    >(src => src.DocumentoTestataAgentiMG);
                })
                .ForMember(entity => entity.DocumentoTestataProvvigioniMG, expr => {
                    expr.ResolveUsing<
                        DocumentoTestataProvvigioniMGSetResolver,
                        IEnumerable<IDTO>
                    >(src => src.DocumentoTestataProvvigioniMG);
                })
                .ForMember(entity => entity.HeadingReferenceDocumentMG, expr => {
                    expr.ResolveUsing<
                        HeadingReferenceDocumentMGSetResolver,
                        IEnumerable<IDTO>
                    >(src => src.HeadingReferenceDocumentMG);
                })
                .ForMember(entity => entity.RigheDocumento, expr => {
                    // The DTO's Righe feeds RigheDocumento, mirroring the forward map's
                    // RigheDocumento-to-Righe rename.
                    expr.ResolveUsing<
                        DocumentoCorpoMGSetResolver,
                        IEnumerable<IDTO>
                    >(src => src.Righe);
                })
                .ForMember(entity => entity.SedeCO, expr => {
                    expr.MapFrom(dto => dto.Sede);
                })
                .ForMember(entity => entity.StatoAttualeCO, expr => {
                    // StatoAttualeCOResolver is the counterpart of StatoAttualeDTOResolver and
                    // turns the DTO state back into the entity form.
                    expr.ResolveUsing<StatoAttualeCOResolver, StatoAttualeDTO>(
                        dto => dto.StatoAttuale
                    );
                })
                // map aggregation properties (decode part)
                .ForMember(entity => entity.TestataEstesa, expr => {
                    expr.ResolveUsing<
                        DocumentoTestataEstesaMGSetResolver,
                        IEnumerable<IDTO>
                    >(src => src.TestataEstesa);
                })
                .ForMember(entity => entity.TestataPersonalizzata, expr => {
                    expr.ResolveUsing<
                        DocumentoTestataPersonalizzataMGSetResolver,
                        IEnumerable<IDTO>
                    >(src => src.TestataPersonalizzata);
                });

            // Overload resolution picks the DTO-to-entity CustomMappings, which leaves NumReg
            // untouched on the entity.
            CustomMappings(reverseMapping);

            // post map template method to fix up relations
            reverseMapping.AfterMap((dto, entity) => {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // The flag is cleared before relations are updated, and both steps run only after
                // every member, including the resolved collections, has been assigned.
                base.UpdateExternalRelations(dto, entity);
            });
        }

        #region Code aggregations resolvers

        /// <summary>
        /// The nested resolvers have empty bodies; each one only binds BaseEntitySetResolver to a
        /// set type and its element type, and all conversion logic comes from that base class.
        /// </summary>
        private class DocumentoTestataAgentiMGSetResolver
            : BaseEntitySetResolver<
                DocumentoTestataAgentiMGSet, 
                DocumentoTestataAgentiMG
            >
        { }

        private class DocumentoTestataProvvigioniMGSetResolver
            : BaseEntitySetResolver<
                DocumentoTestataProvvigioniMGSet, 
                DocumentoTestataProvvigioniMG
            >
        { }

        private class HeadingReferenceDocumentMGSetResolver
            : BaseEntitySetResolver<
                HeadingReferenceDocumentMGSet, 
                HeadingReferenceDocumentMG
            >
        { }

        private class DocumentoCorpoMGSetResolver
            : BaseEntitySetResolver<
                DocumentoCorpoMGSet, 
                DocumentoCorpoMG
            >
        { }

        private class DocumentoTestataEstesaMGSetResolver
            : BaseEntitySetResolver<
                DocumentoTestataEstesaMGSet, 
                DocumentoTestataEstesaMG
            >
        { }

        private class DocumentoTestataPersonalizzataMGSetResolver
            : BaseEntitySetResolver<
                DocumentoTestataPersonalizzataMGSet, 
                DocumentoTestataPersonalizzataMG
            >
        { }

        #endregion

        /// <summary>
        /// This overload has no access modifier, so it is private like its twin; it is applied only
        /// to the reverse map.
        /// </summary>
        void CustomMappings(
                IMappingExpression<DocumentoTestataMGDTO, DocumentoTestataMG> expression
            ) {
            if (expression == null) {
                throw new System.ArgumentNullException(nameof(expression));
            }

            // Ignoring NumReg means mapping a DTO never assigns this property on the target
            // entity.
            expression.ForMember(entity => entity.NumReg, expr => expr.Ignore());
        }

        private void CustomMappings(IMappingExpression<DocumentoTestataMG, DocumentoTestataMGDTO> expression)
        {
            if (expression == null)
            {
                throw new System.ArgumentNullException(nameof(expression));
            }

            // Acconto and Abbuono are flattened from the TotaliDocumento child object's AccontoVal
            // and AbbuonoVal.
            expression.ForMember(dto => dto.Acconto, expr => expr.MapFrom(entity => entity.TotaliDocumento.AccontoVal));
            expression.ForMember(dto => dto.Abbuono, expr => expr.MapFrom(entity => entity.TotaliDocumento.AbbuonoVal));
        }

    }
    
}
