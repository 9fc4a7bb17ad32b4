/*
 * A typed collection of DocumentoDatiAccompagnamentoMG items. Each attached item is linked to the
 * collection's parent when that parent is a DocumentoTestataMG.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel.Resources;

namespace SolraDex.Alyante.MG_Documenti
{
    [DataContract]
    public class DocumentoDatiAccompagnamentoMGSet: EntityCollection<DocumentoDatiAccompagnamentoMG>
    {
        #region Constructors
        public DocumentoDatiAccompagnamentoMGSet():base()
        {
        }
        public DocumentoDatiAccompagnamentoMGSet(List<DocumentoDatiAccompagnamentoMG> list):base(list)
        {
        }
        public DocumentoDatiAccompagnamentoMGSet(DocumentoTestataMG entity):base(entity)
        {
        }
        public DocumentoDatiAccompagnamentoMGSet(BaseEntity entity):base(entity)
        {
        }
        #endregion
    
        #region Collections Overrides
        /// <summary>
        /// Sealed, so subclasses cannot change how attached items get their parent.
        /// </summary>
        protected override sealed void AttachEntity(DocumentoDatiAccompagnamentoMG item)
        {
            DocumentoTestataMG parent = ((IEntityCollection)this).ParentEntity as DocumentoTestataMG;
            // The "as" cast yields null for a missing parent or one of another type, and in that
            // case the item's Parent is left as it was.
            if (parent != null)
            {
                item.Parent = parent;
            }
        }
        #endregion
    }
}
