/*
 * Typed collection of DocumentoTestataEstesaMG items that, when the base collection attaches an
 * item, points that item's Parent at the owning DocumentoTestataMG header.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.MG_Documenti
{
    [DataContract]
    public class DocumentoTestataEstesaMGSet : EntityCollection<DocumentoTestataEstesaMG>
    {
        public DocumentoTestataEstesaMGSet()
        {
        }

        public DocumentoTestataEstesaMGSet(List<DocumentoTestataEstesaMG> list)
            : base(list)
        {
        }

        public DocumentoTestataEstesaMGSet(DocumentoTestataMG entity)
            : base(entity)
        {
        }

        public DocumentoTestataEstesaMGSet(BaseEntity entity)
            : base(entity)
        {
        }

        #region Eventi

        protected sealed override void AttachEntity(DocumentoTestataEstesaMG item)
        {
            // ParentEntity may hold any entity or none; the as-cast gives null unless the owner is
            // a DocumentoTestataMG, and in that case the item's Parent is left as it was.
            DocumentoTestataMG parent = ((IEntityCollection)this).ParentEntity as DocumentoTestataMG;

            if (parent != null)
            {
                item.Parent = parent;
            }
        }

        #endregion
    }
}
