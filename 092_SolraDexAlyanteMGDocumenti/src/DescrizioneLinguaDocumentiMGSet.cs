/*
 * Defines a serializable typed collection of DescrizioneLinguaDocumentiMG entities that adds no
 * behaviour of its own; each constructor just passes its argument on to the EntityCollection base.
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
	/// There are no comments for DescrizioneLinguaDocumentiMGSet in the schema.
	/// </summary>
	[DataContract()]
	public class DescrizioneLinguaDocumentiMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<DescrizioneLinguaDocumentiMG>
    {
		
		public  DescrizioneLinguaDocumentiMGSet(): base()
		{
		}
		
		/// <summary>
		/// Hands the given list to the base; whether items are copied or the list itself is kept is
		/// decided by EntityCollection.
		/// </summary>
		public  DescrizioneLinguaDocumentiMGSet(System.Collections.Generic.List<DescrizioneLinguaDocumentiMG> list): base(list)
		{
		}
		
		/// <summary>
		/// Accepts any BaseEntity as parent, with no check on its concrete type.
		/// </summary>
		public  DescrizioneLinguaDocumentiMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity): base(entity)
		{
		}
	}
	
}
