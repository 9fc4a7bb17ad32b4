/*
 * Holds DocumentoTestataRateiMG items in an EntityCollection, built empty, from a list, or from a
 * parent entity, and links attached items to their owning DocumentoTestataMG.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_Documenti
{
	[DataContract]
	public class DocumentoTestataRateiMGSet : EntityCollection<DocumentoTestataRateiMG>
	{
		public DocumentoTestataRateiMGSet() { }
		public DocumentoTestataRateiMGSet(List<DocumentoTestataRateiMG> list) : base(list) { }
		public DocumentoTestataRateiMGSet(DocumentoTestataMG entity) : base((IEntity) entity) { }
		public DocumentoTestataRateiMGSet(BaseEntity entity) : base((IEntity) entity) { }

		protected sealed override void AttachEntity(DocumentoTestataRateiMG item)
		{
			var testata = ((IEntityCollection) this).ParentEntity as DocumentoTestataMG;
			// With no parent, or a parent of another type such as a plain BaseEntity, the item's
			// Parent is left unchanged.
			if (testata != null)
			{
				item.Parent = testata;
			}
		}
	}
}
