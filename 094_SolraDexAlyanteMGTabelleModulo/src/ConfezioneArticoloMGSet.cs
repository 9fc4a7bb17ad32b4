/*
 * Typed data-contract collection of ConfezioneArticoloMG entities built on EntityCollection. Its
 * constructors forward to the base constructors. The sealed AttachEntity override sets each item's
 * Parent to the collection's parent entity, but only when that parent is an ArticoloMG.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [System.Runtime.Serialization.DataContractAttribute()]
    public class ConfezioneArticoloMGSet : EntityCollection<ConfezioneArticoloMG>
    {
        public ConfezioneArticoloMGSet()
        {
        }

        public ConfezioneArticoloMGSet(System.Collections.Generic.List<ConfezioneArticoloMG> list)
            : base(list)
        {
        }

        /// <summary>
        /// A call whose argument is statically typed ArticoloMG binds to this overload, not the
        /// BaseEntity one.
        /// </summary>
        public ConfezioneArticoloMGSet(ArticoloMG entity)
            : base(entity)
        {
        }

        public ConfezioneArticoloMGSet(BaseEntity entity)
            : base(entity)
        {
        }

        /// <summary>
        /// Sealed, so subclasses cannot replace this parent linking.
        /// </summary>
        protected sealed override void AttachEntity(ConfezioneArticoloMG item)
        {
            var parent = ((IEntityCollection)this).ParentEntity as ArticoloMG;
            // If the parent is missing or is not an ArticoloMG, item.Parent is left unchanged.
            if (parent != null)
                item.Parent = parent;
        }
    }
}
