/*
 * Holds DocumentoCorpoCOINMG items for one DocumentoCorpoMG owner and links each attached item
 * back to it. Every constructor just forwards to EntityCollection, which keeps the storage, and
 * AttachEntity reads the owner through IEntityCollection.ParentEntity and copies it into
 * item.Parent.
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
    public class DocumentoCorpoCOINMGSet : EntityCollection<DocumentoCorpoCOINMG> {
        
        public DocumentoCorpoCOINMGSet() : 
                base() {
        }
        
        public DocumentoCorpoCOINMGSet(List<DocumentoCorpoCOINMG> list) : 
                base(list) {
        }
        
        public DocumentoCorpoCOINMGSet(DocumentoCorpoMG entity) : 
                base(entity) {
        }
        
        public DocumentoCorpoCOINMGSet(BaseEntity entity) : 
                base(entity) {
        }
        
        protected sealed override void AttachEntity(DocumentoCorpoCOINMG item) {
            // The as cast gives null when there is no owner or the owner is another BaseEntity
            // type, and item.Parent is then left unchanged rather than an exception being thrown.
            DocumentoCorpoMG parent = ((IEntityCollection)(this)).ParentEntity as DocumentoCorpoMG;
            if ((parent != null)) {
                item.Parent = parent;
            }
        }
    }
    
    public class DocumentoCorpoCOINMG_Validations {
        
        public DocumentoCorpoCOINMG_Validations() {
        }
    }
}
