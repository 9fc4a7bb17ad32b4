namespace SolraDex.Alyante.MG_Documenti
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;
    using SolraDex.Alyante.CO_Extendibility;
    using SolraDex.Alyante.CO_TabelleModulo;
    using SolraDex.AlyCE.DomainModel;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.Alyante.MG_Documenti.Contracts;
    using SolraDex.Alyante.MG_TabelleModulo;

    /// <summary>
    /// Entità DocumentoTestataProvvigioniMGSet
    /// </summary>
	[DataContract()]
    public class DocumentoTestataProvvigioniMGSet : EntityCollection<DocumentoTestataProvvigioniMG>
    {
        #region Constructor
        
        /// <summary>
        /// Costruttore di default
        /// </summary>
        public DocumentoTestataProvvigioniMGSet()
                : base()
        {
			
        }

        /// <summary>
        /// Costruttore di DocumentoTestataProvvigioniMGSet
        /// </summary>
        /// <param name="list">Lista da assegnare all'entità DocumentoTestataProvvigioniMGSet</param>
        public DocumentoTestataProvvigioniMGSet(List<DocumentoTestataProvvigioniMG> list)
            : base(list)
        {
        }

		/// <summary>
        /// Costruttore di DocumentoTestataProvvigioniMGSet
        /// </summary>
        /// <param name="entity">DocumentoTestataMG parente</param>
		public DocumentoTestataProvvigioniMGSet(DocumentoTestataMG entity) : base(entity) { }
		/// <summary>
		/// Costruttore di DocumentoTestataProvvigioniMGSet
		/// </summary>
		/// <param name="entity">Entità parente da collegare alla collezione</param>
		public DocumentoTestataProvvigioniMGSet(BaseEntity entity) : base(entity) { }
		#endregion
		
		/// <summary>
        /// Collega l'elemento all'entità parente della collezione
        /// </summary>
        /// <param name="item">Item da collegare</param>
		protected override sealed void AttachEntity(DocumentoTestataProvvigioniMG item)
        {
			//Associo l'entità parente all'elemento della collezione.
			DocumentoTestataMG parent = ((IEntityCollection) this).ParentEntity as DocumentoTestataMG;
			// ParentEntity is cast with "as", so a collection whose parent is missing or is not a
			// DocumentoTestataMG leaves the item's Parent untouched rather than throwing; items
			// added to a detached set stay unlinked.
			if (parent != null) 
            {
					// Each added commission entry is pointed at the header owning this collection,
					// overwriting any Parent it already had. The method is sealed so derived sets
					// cannot skip this link when entries are added.
					item.Parent = parent;
			}
		}
    }
}
