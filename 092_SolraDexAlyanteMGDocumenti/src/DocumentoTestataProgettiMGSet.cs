/*
 * Typed collection of DocumentoTestataProgettiMG entities whose constructors all forward to
 * EntityCollection, either empty, from a list, or bound to an owning entity. Its AttachEntity
 * override links each attached item back to the owner, so items carry a reference to their
 * DocumentoTestataMG header.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_Documenti
{
    [DataContract]
    public class DocumentoTestataProgettiMGSet : EntityCollection<DocumentoTestataProgettiMG>
    {
        #region Construttori

        public DocumentoTestataProgettiMGSet()
            : base()
        {
        }

        public DocumentoTestataProgettiMGSet(System.Collections.Generic.List<DocumentoTestataProgettiMG> list)
            : base(list)
        {
        }

        public DocumentoTestataProgettiMGSet(DocumentoTestataMG entity)
            : base((IEntity)entity)
        {
        }

        public DocumentoTestataProgettiMGSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }

        protected sealed override void AttachEntity(DocumentoTestataProgettiMG item)
        {
            // The as-cast yields null when the collection has no owner or its owner is another
            // entity type, and then the item's Parent is left as it was.
            var parent = ((IEntityCollection)this).ParentEntity as DocumentoTestataMG;
            if (parent != null)
            {
                item.Parent = parent;
            }
        }

    }
    #endregion
}
