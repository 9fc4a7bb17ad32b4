/*
 * Holds a typed collection of DocumentoCorpoOrdineMG items that can start empty, be filled from a
 * list, or be tied to an owning entity. When an item is attached, the collection links it back to
 * its owner, but only if that owner is a DocumentoCorpoMG.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    #region usings

    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.Alyante.CO_Extendibility;
    using SolraDex.Alyante.MG_TabelleModulo;


    #endregion

    [DataContract()]
    public class DocumentoCorpoOrdineMGSet : EntityCollection<DocumentoCorpoOrdineMG>
    {
        #region constructors
        public DocumentoCorpoOrdineMGSet()
            : base()
        {
        }

        public DocumentoCorpoOrdineMGSet(List<DocumentoCorpoOrdineMG> list)
            : base(list)
        {
        }

        public DocumentoCorpoOrdineMGSet(DocumentoCorpoMG entity)
            : base((IEntity)entity)
        {
        }

        public DocumentoCorpoOrdineMGSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
        #endregion

        #region AttachEntity
        /// <summary>
        /// Sealed, so derived collections cannot change how attached items get their parent.
        /// </summary>
        protected sealed override void AttachEntity(DocumentoCorpoOrdineMG item)
        {
            // An owner of any other type, such as a BaseEntity given to the last constructor,
            // gives null here.
            DocumentoCorpoMG parentEntity = ((IEntityCollection)this).ParentEntity as DocumentoCorpoMG;
            // With no matching owner, the item keeps its current Parent instead of having it set
            // to null.
            if (parentEntity != null)
            {
                item.Parent = parentEntity;
            }
        }
        #endregion
    }
}
