/*
 * Serializable typed collection of TotaleDocumentoMG items. Its AttachEntity override sets each
 * attached item's Parent to the collection's owner when that owner is a DocumentoTestataMG, and
 * the constructors only forward to EntityCollection.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    
    [DataContract()]
    public class TotaleDocumentoMGSet : EntityCollection<TotaleDocumentoMG>
    {
        public TotaleDocumentoMGSet() : 
                base()
        {
        }
        public TotaleDocumentoMGSet(List<TotaleDocumentoMG> list) : 
                base(list)
        {
        }
        /// <summary>
        /// A DocumentoTestataMG argument selects this overload over the BaseEntity one, though both
        /// forward to the base constructor the same way.
        /// </summary>
        public TotaleDocumentoMGSet(DocumentoTestataMG entity) : 
                base(entity)
        {
        }
        public TotaleDocumentoMGSet(BaseEntity entity) : 
                base(entity)
        {
        }
        protected sealed override void AttachEntity(TotaleDocumentoMG item)
        {
            DocumentoTestataMG _item = ((this as IEntityCollection).ParentEntity as DocumentoTestataMG);
            if ((_item != null))
            {
                item.Parent = _item;
            }
        }
    }
}
