/*
 * Holds DocumentoCorpoProgettiMG items in a data-contract collection whose AttachEntity override
 * links each attached item to the collection's parent DocumentoCorpoMG; the validations class is
 * empty.
 */
using System.Collections.Generic;
using System.Data.Linq;
using System.Linq.Expressions;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;

namespace SolraDex.Alyante.MG_Documenti
{
	#region DataContracts (Collections)

	[DataContract]
	public class DocumentoCorpoProgettiMGSet : EntityCollection<DocumentoCorpoProgettiMG>
	{
		public DocumentoCorpoProgettiMGSet()
			: base()
		{
		}

		public DocumentoCorpoProgettiMGSet(List<DocumentoCorpoProgettiMG> list)
			: base(list)
		{
		}
		
		public DocumentoCorpoProgettiMGSet(DocumentoCorpoMG entity) : base(entity)
		{
		}

		public DocumentoCorpoProgettiMGSet(BaseEntity entity) : base(entity)
		{
		}
		
		/// <summary>
		/// Sealed, so classes derived from this collection cannot change how items get their
		/// Parent.
		/// </summary>
		protected sealed override void AttachEntity(DocumentoCorpoProgettiMG item)
		{
			DocumentoCorpoMG entity = ((IEntityCollection)this).ParentEntity as DocumentoCorpoMG;
			// The cast yields null when there is no parent entity or it is another type, and then
			// the item's Parent is left as it was.
			if (entity != null)
			{
				item.Parent = entity;
			}			
		}
	}

    #endregion;

	public class DocumentoCorpoProgettiMG_Validations
	{
		public DocumentoCorpoProgettiMG_Validations()
		{
		}
	}
}
