using System.Runtime.Serialization;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Metadata;

namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// Collection of strong typed DocumentoCorpoPersonalizzatoMG objects
	/// </summary>
	[DataContract]
	public class DocumentoCorpoPersonalizzatoMGSet : EntityCollection<DocumentoCorpoPersonalizzatoMG> 
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public DocumentoCorpoPersonalizzatoMGSet()
		{
		}
		
		/// <summary>
		/// Constructor with initializer list
		/// </summary>
		public DocumentoCorpoPersonalizzatoMGSet(List<DocumentoCorpoPersonalizzatoMG> list) : base(list)
		{
		}
		
		/// <summary>
		/// Constructor
		/// </summary>
		public DocumentoCorpoPersonalizzatoMGSet(DocumentoCorpoMG entity) : base(entity)
		{
		}
		
		/// <summary>
		/// Constructor 
		/// </summary>
		public DocumentoCorpoPersonalizzatoMGSet(BaseEntity entity) : base(entity)
		{
		}

		/// <summary>
		/// Sets the parent property
		/// </summary>
		protected sealed override void AttachEntity(DocumentoCorpoPersonalizzatoMG item) 
		{
			// The cast yields null when the set has no parent or was built from a BaseEntity that
			// is not a DocumentoCorpoMG.
			DocumentoCorpoMG parentEntityTyped = ((IEntityCollection)this).ParentEntity as DocumentoCorpoMG;

			// Without a typed parent, the item keeps whatever Parent it already had rather than
			// being cleared.
			if(parentEntityTyped != null) 
			{
				item.Parent = parentEntityTyped;
			}
		}	
	}
}
