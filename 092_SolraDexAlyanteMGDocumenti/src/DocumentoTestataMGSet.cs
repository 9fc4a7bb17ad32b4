/*
 * Defines a serializable typed collection of DocumentoTestataMG entities with no overrides, so all
 * item handling comes from EntityCollection.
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
	/// There are no comments for DocumentoTestataMGSet in the schema.
	/// </summary>
	[DataContract()]
	public class DocumentoTestataMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<DocumentoTestataMG>
    {
		
		public  DocumentoTestataMGSet(): base()
		{
		}
		
		/// <summary>
		/// Passes the given list straight to the base constructor.
		/// </summary>
		public  DocumentoTestataMGSet(System.Collections.Generic.List<DocumentoTestataMG> list): base(list)
		{
		}
		
		/// <summary>
		/// Accepts any BaseEntity as parent; unlike DocumentoCorpoMGSet, there is no typed parent
		/// overload or AttachEntity override here.
		/// </summary>
		public  DocumentoTestataMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity): base(entity)
		{
		}
	}
	
}
