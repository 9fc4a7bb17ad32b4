/*
 * Holds DocumentoCorpoRateiMG items and links each attached item to the collection's parent. The
 * constructors hand an optional list or parent entity to the base collection. When an item is
 * attached, its Parent is set only if the parent entity is a DocumentoCorpoMG.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.Alyante.MG_Documenti.Properties;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.MG_Documenti
{
	[DataContract()] 
	public class DocumentoCorpoRateiMGSet : EntityCollection<DocumentoCorpoRateiMG>
	{
        public DocumentoCorpoRateiMGSet()
            : base()
	    { 
	    }
	     
	    public DocumentoCorpoRateiMGSet(List<DocumentoCorpoRateiMG> list)
	        : base(list) 
	    {
	    }
	     
	    public DocumentoCorpoRateiMGSet(DocumentoCorpoMG entity)
            : base((IEntity)entity) 
	    {
	    }
	     
	    public DocumentoCorpoRateiMGSet(BaseEntity entity)
            : base((IEntity)entity) 
	    {
	    }

		protected sealed override void AttachEntity(DocumentoCorpoRateiMG item) 
		{ 
			DocumentoCorpoMG parent = ((IEntityCollection)this).ParentEntity as DocumentoCorpoMG; 
			// With no parent, or a parent of another type, the item's Parent is left as it was.
			if (parent != null) 
			{ 
				item.Parent = parent; 
			}  
		} 
	}
}
