/*
 * Typed collection of DocumentoCorpoRiferimentoMG items that can be built empty, from a list, or
 * tied to a parent entity. Its AttachEntity override links an item to the collection's owner by
 * setting the item's Parent.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_Documenti
{
	#region Collection

	[global::System.Runtime.Serialization.DataContractAttribute()]
	public class DocumentoCorpoRiferimentoMGSet : EntityCollection<DocumentoCorpoRiferimentoMG>
	{

			#region Constructors

		public DocumentoCorpoRiferimentoMGSet()
			: base()
		{
		}

		public DocumentoCorpoRiferimentoMGSet(System.Collections.Generic.List<DocumentoCorpoRiferimentoMG> list) : base(list)
		{
		}

		public DocumentoCorpoRiferimentoMGSet(DocumentoCorpoMG entity) : base(entity)
		{
		}

		public DocumentoCorpoRiferimentoMGSet(BaseEntity entity) : base(entity)
		{
		}



			#endregion

			#region Members
			#endregion

			#region Protected Methods

		/// <summary>
		/// Sealed, so subclasses cannot change how items get their parent.
		/// </summary>
		protected sealed override void AttachEntity(DocumentoCorpoRiferimentoMG item)
		{
			// The "as" cast yields null when there is no parent or the parent is another
			// BaseEntity type, so the item's Parent is then left as it was.
			DocumentoCorpoMG parent = ((IEntityCollection)this).ParentEntity as DocumentoCorpoMG;
			if (parent != null)
				item.Parent = parent;
		}
			#endregion

			#region Private Methods
			#endregion
	}

	#endregion
}
