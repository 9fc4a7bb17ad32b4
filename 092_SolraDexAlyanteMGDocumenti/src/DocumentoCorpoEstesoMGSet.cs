/*
 * Keeps a typed collection of DocumentoCorpoEstesoMG entities and, whenever an item is attached,
 * links it back to the collection's parent entity if that parent is a DocumentoCorpoMG.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_Documenti
{
    [DataContractAttribute]
    public class DocumentoCorpoEstesoMGSet : EntityCollection<DocumentoCorpoEstesoMG>
    {
        public DocumentoCorpoEstesoMGSet() { }
        public DocumentoCorpoEstesoMGSet(List<DocumentoCorpoEstesoMG> list) : base(list) { }
        public DocumentoCorpoEstesoMGSet(DocumentoCorpoMG entity) : base((IEntity)entity) { }
        public DocumentoCorpoEstesoMGSet(BaseEntity entity) : base((IEntity)entity) { }
        protected sealed override void AttachEntity(DocumentoCorpoEstesoMG item)
        {
            // The soft "as" cast means that when the parent is null or of another type, the item's
            // Parent is left as it was.
            DocumentoCorpoMG parentEntity = ((IEntityCollection)this).ParentEntity as DocumentoCorpoMG;
            if (parentEntity != null)
                item.Parent = parentEntity;
        }
    }
}
