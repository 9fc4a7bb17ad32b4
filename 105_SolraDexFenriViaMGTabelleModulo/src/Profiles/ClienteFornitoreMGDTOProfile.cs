/*
 * Configures the AutoMapper maps between the ClienteFornitoreMG entity and its DTO in both
 * directions. The constructor builds the entity-to-DTO map first and derives the DTO-to-entity map
 * from it with ReverseMap, and each direction then passes through its CustomMappings overload.
 * While DTO data is written into an entity, the entity's IsInMapping flag is true, and
 * UpdateExternalRelations runs once the members are mapped. SynchRelationProperty overrides the
 * base relation sync so that GruppoCg10 is not synced for the ContoMerce and ContoReso relations.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    using System;
    using System.Collections.Generic;
    using System.Linq.Expressions;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.AlyCE.Services.Common.Resolvers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.Alyante.CO_Extendibility;
    using AutoMapper;
    using SolraDex.FenriVia.CO_Extendibility.DTO;
    using SolraDex.FenriVia.CO_Extendibility.Resolvers;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;

    /// <summary>
    /// All of the map configuration happens in the constructor, so the maps exist as soon as the
    /// profile is instantiated.
    /// </summary>
    public class ClienteFornitoreMGDTOProfile : BaseProfile
    {
        #region Methods

        /// <summary> Configures the custom mappings. </summary>
        /// <param name="expression"> The expression. </param>
        private void CustomMappings(AutoMapper.IMappingExpression<ClienteFornitoreMG, ClienteFornitoreMGDTO> expression)
        {
            // Guid travels only from entity to DTO; the reverse overload ignores it.
            expression.ForMember(dto => dto.Guid, expr => expr.MapFrom(entity => entity.Guid));
        }

        /// <summary> Configures the custom mappings. </summary>
        /// <param name="expression"> The expression. </param>
        private void CustomMappings(AutoMapper.IMappingExpression<ClienteFornitoreMGDTO, ClienteFornitoreMG> expression)
        {
            // Ignored so that a DTO's Guid never overwrites the Guid already on the entity.
            expression.ForMember(entity => entity.Guid, expr => expr.Ignore());
        }

        /// <summary> Syncs the entity relation property. </summary>
        /// <param name="entity"> The entity. </param>
        /// <param name="property"> The property. </param>
        /// <param name="relation"> The relation. </param>
        /// <param name="index"> The index. </param>
        protected override void SynchRelationProperty(BaseEntity entity, IPropertyDescriptor property, IRelationDescriptor relation, int index)
        {
            // Both conditions must hold: the relation is ContoMerce or ContoReso, and the property
            // is GruppoCg10. For example, ContoReso with GruppoCg10 is skipped, while ContoMerce
            // with any other property goes to the base. string.Equals here is an ordinal,
            // case-sensitive comparison.
            if ((string.Equals("ContoMerce", relation.PrincipalNavigationPropertyName)
                || string.Equals("ContoReso", relation.PrincipalNavigationPropertyName))
                && (string.Equals("GruppoCg10", property.PropertyName)))
            {
                // Checking the level first avoids building the message when tracing is off.
                if (Logger.IsTraceEnabled())
                {
                    Logger.Trace("Skip synch property {0} for relation {1} of entity {2}", "GruppoCg10", "ContoMerce", "ClienteFornitoreMG");
                }
            }
            else
            {
                // Every other relation and property pair keeps the base sync behaviour.
                base.SynchRelationProperty(entity, property, relation, index);
            }
        }

        /// <summary> Initializes a new instance of the <see cref="ClienteFornitoreMGDTOProfile" /> class. </summary>
        public ClienteFornitoreMGDTOProfile()
        {
            var entityToDtoMappingExpression = CreateMap<ClienteFornitoreMG, ClienteFornitoreMGDTO>()
                .ForMember(dto => dto.ExtensionData, expr => expr.ResolveUsing<ExtensionInfoResolver>())
                .ForMember(dto => dto.StatoAttualeCO, expr => expr.ResolveUsing<StatoAttualeDTOResolver, StatoAttualeCO>(entity => entity.StatoAttualeCO));
            CustomMappings(entityToDtoMappingExpression);

            // The map gets its start from the reversed entity-to-DTO members. BeforeMap casts the
            // entity, so it must implement IEntityWithMappingCapabilities or the cast throws. The
            // child collections are rebuilt from IEnumerable<IDTO> by the nested set resolvers.
            var dtoToEntityMappingExpression = entityToDtoMappingExpression.ReverseMap()
                .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
                .ForMember(entity => entity.AttributiEstesi, expr => expr.ResolveUsing<AttributiEstesiValoriCOResolver>())
                .ForMember(entity => entity.CliForCIGCUPMG, expr => expr.ResolveUsing<CliForCIGCUPMGSetResolver, IEnumerable<IDTO>>(src => src.CliForCIGCUPMG))
                .ForMember(entity => entity.CliForContoCorrenteMG, expr => expr.ResolveUsing<CliForContoCorrenteMGSetResolver, IEnumerable<IDTO>>(src => src.CliForContoCorrenteMG))
                .ForMember(entity => entity.StatoAttualeCO, expr => expr.ResolveUsing<StatoAttualeCOResolver, StatoAttualeDTO>(dto => dto.StatoAttualeCO))
                .ForMember(entity => entity.UfficioPAMG, expr => expr.ResolveUsing<UfficioPAMGSetResolver, IEnumerable<IDTO>>(src => src.UfficioPAMG));
            // Applied after the reversed members are configured, so the Guid ignore sits on top of
            // them.
            CustomMappings(dtoToEntityMappingExpression);

            // The flag is cleared before UpdateExternalRelations runs, so that call sees the
            // entity as no longer in mapping.
            dtoToEntityMappingExpression
                .AfterMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // This call receives both the source DTO and the entity that has just been
                    // filled.
                    UpdateExternalRelations(dto, entity);
                });
        }

        #endregion

        #region Classes

        /// <summary> 
        /// Resolver from DTO set to entity set relations. 
        /// </summary> 
        private class CliForCIGCUPMGSetResolver : BaseEntitySetResolver<CliForCIGCUPMGSet, CliForCIGCUPMG>
        {
        }

        /// <summary> 
        /// Resolver from DTO set to entity set relations. 
        /// </summary> 
        private class CliForContoCorrenteMGSetResolver : BaseEntitySetResolver<CliForContoCorrenteMGSet, CliForContoCorrenteMG>
        {
        }

        /// <summary> 
        /// Resolver from DTO set to entity set relations. 
        /// </summary> 
        private class UfficioPAMGSetResolver : BaseEntitySetResolver<UfficioPAMGSet, UfficioPAMG>
        {
        }

        #endregion
    }
}
