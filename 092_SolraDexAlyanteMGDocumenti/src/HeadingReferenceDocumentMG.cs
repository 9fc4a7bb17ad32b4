namespace SolraDex.Alyante.MG_Documenti {
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Shared;
    using SolraDex.Alyante.MG_TabelleModulo;
    
    
    /// <summary>
    /// Restituisce le intestazioni dell'eventuale riferimento al documento corrente<br/>
    /// </summary>
    [DataContract]
    public class HeadingReferenceDocumentMGSet : EntityCollection<HeadingReferenceDocumentMG> {
        
        /// <summary>
        /// Costruttore vuoto<br/>
        /// </summary>
        public HeadingReferenceDocumentMGSet() : 
                base() {
        }
        
        /// <summary>
        /// Costruttore che partendo da una lista di entità crea la relativa collection<br/>
        /// </summary>
        public HeadingReferenceDocumentMGSet(System.Collections.Generic.List<HeadingReferenceDocumentMG> list) : 
                base(list) {
        }
        
        /// <summary>
        /// Costruttore che permette di indicare l'entità alla quale la limita<br/>
        /// </summary>
        public HeadingReferenceDocumentMGSet(DocumentoTestataMG entity) : 
                base(entity) {
        }
        
        /// <summary>
        /// Costruttore che permette di indicare l'entità alla quale la limita<br/>
        /// </summary>
        public HeadingReferenceDocumentMGSet(BaseEntity entity) : 
                base(entity) {
        }
        
        /// <summary>
        /// Viene sovrascritto per poter impostare la proprietà "Parent". Questo metodo viene invocato dalla base
        /// quando viene aggiunto un record alla collection<br/>
        /// </summary>
        protected sealed override void AttachEntity(HeadingReferenceDocumentMG item) {
            // The owner is read when each item is attached, not when the collection is built. A
            // null or non-DocumentoTestataMG owner leaves the item unchanged.
            DocumentoTestataMG parent = ((IEntityCollection)this).ParentEntity as DocumentoTestataMG;
            if (parent != null) {
                // Only a DocumentoTestataMG owner becomes the item's Parent. With the BaseEntity
                // or parameterless constructors, added items may keep their previous Parent.
                item.Parent = parent;
            }
        }
    }
    
    public class HeadingReferenceDocumentMG_Validations {
    }
}
