/*
 * Serializable typed collection of DocumentoTestataOrdiniMG items that links each attached item to
 * its DocumentoTestataMG owner. The constructors only forward to EntityCollection, and the owner
 * is read from the collection's ParentEntity at attach time.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    
    [DataContract()]
    public class DocumentoTestataOrdiniMGSet : EntityCollection<DocumentoTestataOrdiniMG>
    {
        public DocumentoTestataOrdiniMGSet() : 
                base()
        {
        }
        public DocumentoTestataOrdiniMGSet(List<DocumentoTestataOrdiniMG> list) : 
                base(list)
        {
        }
        public DocumentoTestataOrdiniMGSet(DocumentoTestataMG entity) : 
                base(entity)
        {
        }
        public DocumentoTestataOrdiniMGSet(BaseEntity entity) : 
                base(entity)
        {
        }
        protected sealed override void AttachEntity(DocumentoTestataOrdiniMG item)
        {
            DocumentoTestataMG _item = ((this as IEntityCollection).ParentEntity as DocumentoTestataMG);
            // With no parent, or with a parent of another type, the item's Parent is left
            // unchanged.
            if ((_item != null))
            {
                item.Parent = _item;
            }
        }
    }
}
