/*
 * Defines serializable collection types for four entities, each built on EntityCollection and able
 * to start empty, from a list or from an owning BaseEntity. Only CliForScaglioniPagamentoMGSet
 * overrides AttachEntity, linking each attached item to an owning CliForClassificazioniMG. Only
 * ClienteFornitoreMGSet publishes a set name and column definitions for search requests.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Resources;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[System.Runtime.Serialization.DataContract()]
	public class CliForScaglioniPagamentoMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<SolraDex.Alyante.MG_TabelleModulo.CliForScaglioniPagamentoMG>
	{
		public CliForScaglioniPagamentoMGSet()
		{
		} 
		
		public CliForScaglioniPagamentoMGSet(System.Collections.Generic.List<CliForScaglioniPagamentoMG> list): base(list)
		{
		}         
		
		/// <summary>
		/// Typed overload for a CliForClassificazioniMG owner, the one parent type that
		/// AttachEntity links items to; it hands the owner to the base constructor.
		/// </summary>
		public CliForScaglioniPagamentoMGSet(SolraDex.Alyante.MG_TabelleModulo.CliForClassificazioniMG entity):base(entity)
		{
		} 
	
		public CliForScaglioniPagamentoMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity ):base(entity)
		{
		}
		
		/// <summary>
		/// Sealed, so derived sets cannot change how items are linked. The owner is read through
		/// the explicit IEntityCollection.ParentEntity; when it is absent or of another type, the
		/// as-cast yields null and the item keeps its current Parent.
		/// </summary>
		protected sealed override void AttachEntity(CliForScaglioniPagamentoMG item)
		{
			SolraDex.Alyante.MG_TabelleModulo.CliForClassificazioniMG p = ((SolraDex.AlyCE.DomainModel.IEntityCollection)this).ParentEntity as SolraDex.Alyante.MG_TabelleModulo.CliForClassificazioniMG;
			if (p != null )
			{
				item.Parent = p;
			}
		}
	}
	
	[System.Runtime.Serialization.DataContract()]
	public class ClienteFornitoreMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG>
	{
		public ClienteFornitoreMGSet()
		{
		} 
		
		public ClienteFornitoreMGSet(System.Collections.Generic.List<ClienteFornitoreMG> list): base(list)
		{
		}         
		
		public ClienteFornitoreMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity ):base(entity)
		{
		}

		/// <summary>
		/// The name of the set in a search request.
		/// </summary>
		public const string DataSetName = "ClienteFornitoreMGSet";

		/// <summary>
		/// The searchable columns of the set, named as the entity's properties.
		/// </summary>
		public static class Columns
		{
			/// <summary>
			/// Shared static instances whose names come from ClienteFornitoreMG.Informations; since
			/// a DataColumn can belong to only one DataTable at a time, they cannot be added to two
			/// tables at once.
			/// </summary>
			public static readonly System.Data.DataColumn TipoCf = new System.Data.DataColumn(ClienteFornitoreMG.Informations.TipoCf, typeof(decimal));
			public static readonly System.Data.DataColumn CodiceCg16 = new System.Data.DataColumn(ClienteFornitoreMG.Informations.CodiceCg16, typeof(int));
		}
	}
	
	[System.Runtime.Serialization.DataContract()]
	public class ConfezioneMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<SolraDex.Alyante.MG_TabelleModulo.ConfezioneMG>
	{
		public ConfezioneMGSet()
		{
		} 
		
		public ConfezioneMGSet(System.Collections.Generic.List<ConfezioneMG> list): base(list)
		{
		}         
		
		public ConfezioneMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity ):base(entity)
		{
		}
	}
	
	[System.Runtime.Serialization.DataContract()]
	public class ConfigVarianteMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<SolraDex.Alyante.MG_TabelleModulo.ConfigVarianteMG>
	{
		public ConfigVarianteMGSet()
		{
		} 
		
		public ConfigVarianteMGSet(System.Collections.Generic.List<ConfigVarianteMG> list): base(list)
		{
		}         
		
		public ConfigVarianteMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity ):base(entity)
		{
		}
	}
}
