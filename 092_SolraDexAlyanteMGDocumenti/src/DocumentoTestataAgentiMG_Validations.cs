/*
 * Groups DocumentoTestataAgentiMG items beneath a DocumentoTestataMG owner and points each
 * attached item's Parent at that owner. The constructors defer entirely to EntityCollection, and
 * AttachEntity is where the typed back-link is made.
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
    public class DocumentoTestataAgentiMGSet : EntityCollection<DocumentoTestataAgentiMG> {
        
        public DocumentoTestataAgentiMGSet() : 
                base() {
        }
        
        public DocumentoTestataAgentiMGSet(List<DocumentoTestataAgentiMG> list) : 
                base(list) {
        }
        
        public DocumentoTestataAgentiMGSet(DocumentoTestataMG entity) : 
                base(entity) {
        }
        
        /// <summary>
        /// Any BaseEntity is accepted here, but AttachEntity links items only when the collection's
        /// ParentEntity is a DocumentoTestataMG.
        /// </summary>
        public DocumentoTestataAgentiMGSet(BaseEntity entity) : 
                base(entity) {
        }
        
        protected sealed override void AttachEntity(DocumentoTestataAgentiMG item) {
            // Casting through IEntityCollection reaches ParentEntity, and the as cast turns a
            // wrong-typed or absent owner into null instead of an exception.
            DocumentoTestataMG parent = ((IEntityCollection)(this)).ParentEntity as DocumentoTestataMG;
            if ((parent != null)) {
                item.Parent = parent;
            }
        }
    }
    
    public class DocumentoTestataAgentiMG_Validations {
        
        public DocumentoTestataAgentiMG_Validations() {
        }
    }
}
