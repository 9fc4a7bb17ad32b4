#pragma warning disable 1591

namespace SolraDex.Alyante.CO_TabelleModulo {
	
	
	/// <summary>
	/// There are no comments for SiglaUnitaMisuraCOSet in the schema.
	/// </summary>
	[global::System.Runtime.Serialization.DataContractAttribute()]
	public partial class SiglaUnitaMisuraCOSet : global::SolraDex.AlyCE.DomainModel.EntityCollection<SiglaUnitaMisuraCO> {
		
		public SiglaUnitaMisuraCOSet() : 
				base() {
		}
		
		/// <summary>
		/// The given list is handed straight to the base collection.
		/// </summary>
		public SiglaUnitaMisuraCOSet(global::System.Collections.Generic.List<SiglaUnitaMisuraCO> list) : 
				base(list) {
		}
		
		/// <summary>
		/// The collection is tied to this entity as its parent. No item linking is done for this
		/// entity type.
		/// </summary>
		public SiglaUnitaMisuraCOSet(global::SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
				base(entity) {
		}
	}
	
	/// <summary>
	/// There are no comments for SolraDex.Alyante.CO_TabelleModulo.SiglaUnitaMisuraCO_Validations in the schema.
	/// </summary>
	public partial class SiglaUnitaMisuraCO_Validations {
	}
	
	/// <summary>
	/// There are no comments for StatoEsteroCOSet in the schema.
	/// </summary>
	[global::System.Runtime.Serialization.DataContractAttribute()]
	public partial class StatoEsteroCOSet : global::SolraDex.AlyCE.DomainModel.EntityCollection<StatoEsteroCO> {
		
		public StatoEsteroCOSet() : 
				base() {
		}
		
		public StatoEsteroCOSet(global::System.Collections.Generic.List<StatoEsteroCO> list) : 
				base(list) {
		}
		
		public StatoEsteroCOSet(global::SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
				base(entity) {
		}
	}
	
	/// <summary>
	/// There are no comments for SolraDex.Alyante.CO_TabelleModulo.StatoEsteroCO_Validations in the schema.
	/// </summary>
	public partial class StatoEsteroCO_Validations {
	}
	
	/// <summary>
	/// There are no comments for IndirizzoCOSet in the schema.
	/// </summary>
	[global::System.Runtime.Serialization.DataContractAttribute()]
	public partial class IndirizzoCOSet : global::SolraDex.AlyCE.DomainModel.EntityCollection<IndirizzoCO> {
		
		public IndirizzoCOSet() : 
				base() {
		}
		
		public IndirizzoCOSet(global::System.Collections.Generic.List<IndirizzoCO> list) : 
				base(list) {
		}
		
		/// <summary>
		/// This overload is picked over the BaseEntity one when the argument is typed as
		/// AnagraficaGeneraleCO. Both reach the same base constructor.
		/// </summary>
		public IndirizzoCOSet(global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO entity) : 
				base(entity) {
		}
		
		public IndirizzoCOSet(global::SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
				base(entity) {
		}
		
		/// <summary>
		/// Runs for each item added to this collection. The item is linked only when the
		/// collection's parent is an AnagraficaGeneraleCO; for any other parent, or none, the item
		/// is left as it is.
		/// </summary>
		protected sealed override void AttachEntity(IndirizzoCO item) {
			// The parent is read through the IEntityCollection interface, and "as" yields null
			// instead of throwing when the parent has another type.
			AnagraficaGeneraleCO cItem = ((global::SolraDex.AlyCE.DomainModel.IEntityCollection)(this)).ParentEntity as AnagraficaGeneraleCO;
			if ((cItem != null)) {
				item.Parent = cItem;
			}
		}
	}
	
	/// <summary>
	/// There are no comments for SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO_Validations in the schema.
	/// </summary>
	public partial class IndirizzoCO_Validations {
	}
	
	/// <summary>
	/// There are no comments for TipologiaIndirizzoCOSet in the schema.
	/// </summary>
	[global::System.Runtime.Serialization.DataContractAttribute()]
	public partial class TipologiaIndirizzoCOSet : global::SolraDex.AlyCE.DomainModel.EntityCollection<TipologiaIndirizzoCO> {
		
		public TipologiaIndirizzoCOSet() : 
				base() {
		}
		
		public TipologiaIndirizzoCOSet(global::System.Collections.Generic.List<TipologiaIndirizzoCO> list) : 
				base(list) {
		}
		
		/// <summary>
		/// The parent given here is the IndirizzoCO that AttachEntity later assigns as Parent of
		/// each added item.
		/// </summary>
		public TipologiaIndirizzoCOSet(global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO entity) : 
				base(entity) {
		}
		
		public TipologiaIndirizzoCOSet(global::SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
				base(entity) {
		}
		
		/// <summary>
		/// Links each added item to the collection's parent, but only when that parent is an
		/// IndirizzoCO; otherwise the item's Parent is not touched.
		/// </summary>
		protected sealed override void AttachEntity(TipologiaIndirizzoCO item) {
			IndirizzoCO cItem = ((global::SolraDex.AlyCE.DomainModel.IEntityCollection)(this)).ParentEntity as IndirizzoCO;
			if ((cItem != null)) {
				item.Parent = cItem;
			}
		}
	}
	
	/// <summary>
	/// There are no comments for SolraDex.Alyante.CO_TabelleModulo.TipologiaIndirizzoCO_Validations in the schema.
	/// </summary>
	public partial class TipologiaIndirizzoCO_Validations {
	}
}
#pragma warning restore 1591
