/*
 * Typed collections of block-document and CIG/CUP child records, each able to link its items back
 * to an owning parent entity. Every set can be built empty, from an existing list, or around a
 * parent entity. When the base collection calls AttachEntity, the item's Parent is set from the
 * collection's ParentEntity.
 */
using System.Collections.Generic;
using System.Data.SqlTypes;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    #region EntityCollections

    #region CliForBloccoDocumentoMGSet
    [DataContract]
    public class CliForBloccoDocumentoMGSet : EntityCollection<CliForBloccoDocumentoMG>
    {
        public CliForBloccoDocumentoMGSet() : base() {}
        public CliForBloccoDocumentoMGSet(List<CliForBloccoDocumentoMG> list) : base(list) {}
        public CliForBloccoDocumentoMGSet(CliForClassificazioniMG entity) : base((IEntity)entity) {}
        /// <summary>
        /// The BaseEntity overload accepts any entity as parent, but AttachEntity only links items
        /// when that parent really is a CliForClassificazioniMG.
        /// </summary>
        public CliForBloccoDocumentoMGSet(BaseEntity entity) : base((IEntity)entity) {}

        protected sealed override void AttachEntity(CliForBloccoDocumentoMG item)
        {
            var parent = (this as IEntityCollection).ParentEntity as CliForClassificazioniMG;
            // The as-cast yields null when there is no parent or it has another type; the item's
            // existing Parent is then left as it was.
            if (parent != null) item.Parent = parent;
        }
    }
    #endregion CliForBloccoDocumentoMGSet

    #region CliForCIGCUPMGSet
    [DataContract]
    public class CliForCIGCUPMGSet : EntityCollection<CliForCIGCUPMG>
    {
        public CliForCIGCUPMGSet() : base() {}
        public CliForCIGCUPMGSet(List<CliForCIGCUPMG> list) : base(list) {}
        public CliForCIGCUPMGSet(ClienteFornitoreMG entity) : base((IEntity)entity) {}
        public CliForCIGCUPMGSet(BaseEntity entity) : base((IEntity)entity) {}

        protected sealed override void AttachEntity(CliForCIGCUPMG item)
        {
            var parent = (this as IEntityCollection).ParentEntity as ClienteFornitoreMG;
            // As above, a parent that is missing or not a ClienteFornitoreMG leaves the item's
            // Parent unchanged.
            if (parent != null) item.Parent = parent;
        }
    }
    #endregion CliForCIGCUPMGSet

    #endregion EntityCollections
}
