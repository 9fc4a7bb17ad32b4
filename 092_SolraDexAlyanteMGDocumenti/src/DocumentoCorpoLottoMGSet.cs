using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// Description of <see cref="DocumentoCorpoLottoMGSet"/>.
    /// </summary>
    [DataContract]
    public class DocumentoCorpoLottoMGSet : EntityCollection<DocumentoCorpoLottoMG>
    {
        /// <summary>Initializes a new instance of the <see cref="DocumentoCorpoLottoMGSet"/> class.</summary>
        public DocumentoCorpoLottoMGSet() : base() { }
        /// <summary>Initializes a new instance of the <see cref="DocumentoCorpoLottoMGSet"/> class.</summary>
        /// <param name="list">The 'list'.</param>
        public DocumentoCorpoLottoMGSet(List<DocumentoCorpoLottoMG> list) : base(list) { }
        /// <summary>Initializes a new instance of the <see cref="DocumentoCorpoLottoMGSet"/> class.</summary>
        /// <param name="entity">The 'entity'.</param>
        public DocumentoCorpoLottoMGSet(DocumentoCorpoMG entity) : base(entity) { }
        /// <summary>Initializes a new instance of the <see cref="DocumentoCorpoLottoMGSet"/> class.</summary>
        /// <param name="entity">The 'entity'.</param>
        public DocumentoCorpoLottoMGSet(BaseEntity entity) : base(entity) { }
        /// <summary>
        /// Attach Entity.
        /// </summary>
        /// <param name="item">The 'item'.</param>
        protected sealed override void AttachEntity(DocumentoCorpoLottoMG item)
        {
            // The collection may be owned by any BaseEntity, so the parent is cast rather than
            // assumed; when the owner is not a DocumentoCorpoMG the cast yields null.
            DocumentoCorpoMG parent = ((IEntityCollection)this).ParentEntity as DocumentoCorpoMG;
            // With no matching parent the item is left unchanged, keeping whatever Parent it
            // already had.
            if (parent != null)
            {
                // Linking each added lot entry to its document line keeps the entry bound to the
                // line that holds it.
                item.Parent = parent;
            }
        }
    }
}
