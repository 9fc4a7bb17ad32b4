/*
 * Keeps DocumentoCorpoProvvigioniMG items under a DocumentoCorpoMG owner and sets each attached
 * item's Parent to that owner. The four constructors only pass their argument on to
 * EntityCollection, and the single override, AttachEntity, fetches the owner via
 * IEntityCollection.ParentEntity.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.MG_Documenti.Contracts;
using SolraDex.Alyante.MG_TabelleModulo;
namespace SolraDex.Alyante.MG_Documenti {
    [DataContract()]
    public class DocumentoCorpoProvvigioniMGSet : EntityCollection<DocumentoCorpoProvvigioniMG> {
        
        public DocumentoCorpoProvvigioniMGSet() : 
                base() {
        }
        
        public DocumentoCorpoProvvigioniMGSet(List<DocumentoCorpoProvvigioniMG> list) : 
                base(list) {
        }
        
        public DocumentoCorpoProvvigioniMGSet(DocumentoCorpoMG entity) : 
                base(entity) {
        }
        
        public DocumentoCorpoProvvigioniMGSet(BaseEntity entity) : 
                base(entity) {
        }
        
        /// <summary>
        /// Sealed, so a subclass cannot change this linking step.
        /// </summary>
        protected sealed override void AttachEntity(DocumentoCorpoProvvigioniMG item) {
            DocumentoCorpoMG parent = ((IEntityCollection)(this)).ParentEntity as DocumentoCorpoMG;
            // A missing owner, or one that is not a DocumentoCorpoMG, skips the assignment and
            // keeps whatever Parent the item already had.
            if ((parent != null)) {
                item.Parent = parent;
            }
        }
    }
    
    public class DocumentoCorpoProvvigioniMG_Validations {
        
        public DocumentoCorpoProvvigioniMG_Validations() {
        }
    }
}
