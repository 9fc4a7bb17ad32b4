/*
 * Holds DocumentoCorpoMG entities, and its AttachEntity override points an item's Parent at the
 * collection's parent entity whenever that parent is a DocumentoTestataMG. The constructors only
 * forward to EntityCollection, so the parent they pass is what the override later reads through
 * IEntityCollection.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;
    using System.ComponentModel.DataAnnotations.Schema;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Shared.Contracts;
    using SolraDex.Alyante.MG_Documenti.Proxies;
	
	
	/// <summary>
	/// There are no comments for DocumentoCorpoMGSet in the schema.
	/// </summary>
	[DataContract()]
	public class DocumentoCorpoMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<DocumentoCorpoMG>
    {
		
		public  DocumentoCorpoMGSet(): base()
		{
		}
		
		public  DocumentoCorpoMGSet(System.Collections.Generic.List<DocumentoCorpoMG> list): base(list)
		{
		}
		
		/// <summary>
		/// Typed overload for a DocumentoTestataMG parent, which the compiler picks when the
		/// argument's static type is DocumentoTestataMG.
		/// </summary>
		public  DocumentoCorpoMGSet(DocumentoTestataMG entity): base(entity)
		{
		}
		
		public  DocumentoCorpoMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity): base(entity)
		{
		}
        
        /// <summary>
        /// Sealed so subclasses cannot replace this parent-linking step.
        /// </summary>
        protected sealed override void AttachEntity(DocumentoCorpoMG item)
        {
            // The as-cast yields null both when no parent is set and when the parent is another
            // entity type.
            var parent = ((SolraDex.AlyCE.DomainModel.IEntityCollection)this).ParentEntity as DocumentoTestataMG;
            if (parent != null)
            {
                // Only in that case is item.Parent written; otherwise the item keeps whatever
                // Parent it already had.
                item.Parent = parent;
            }
        }
	}
	
}
