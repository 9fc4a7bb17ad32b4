namespace SolraDex.Alyante.MG_Documenti {
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Alyante.MG_TabelleModulo;
	
	
	/// <summary>
	/// In questa classe vengono definiti tutti i valori che compongono il testo che deve comparire sotto a
	/// ciascun modello, anche se non previsti in base ai propri modelli<br/>
	/// </summary>
	[DataContract]
	public class DocumentoTestataPersonalizzataMGSet : EntityCollection<DocumentoTestataPersonalizzataMG> {
		
		/// <summary>
		/// Costruttore vuoto<br/>
		/// </summary>
		public DocumentoTestataPersonalizzataMGSet() : 
				base() {
		}
		
		/// <summary>
		/// Costruttore che partendo da una lista di entità crea la relativa collection<br/>
		/// </summary>
		public DocumentoTestataPersonalizzataMGSet(System.Collections.Generic.List<DocumentoTestataPersonalizzataMG> list) : 
				base(list) {
		}
		
		/// <summary>
		/// Costruttore che permette di indicare l'entità alla quale la limita<br/>
		/// </summary>
		public DocumentoTestataPersonalizzataMGSet(DocumentoTestataMG entity) : 
				base(entity) {
		}
		
		/// <summary>
		/// Costruttore che permette di indicare l'entità alla quale la limita<br/>
		/// </summary>
		public DocumentoTestataPersonalizzataMGSet(BaseEntity entity) : 
				base(entity) {
		}
		
		/// <summary>
		/// Viene sovrascritto per poter impostare la proprietà "Parent". Questo metodo viene invocato dalla base
		/// quando viene aggiunto un record alla collection<br/>
		/// </summary>
		protected sealed override void AttachEntity(DocumentoTestataPersonalizzataMG item) {
			// ParentEntity is reached through the IEntityCollection interface. The "as" cast gives
			// null when the collection has no parent or is bound to some other BaseEntity, which
			// the BaseEntity constructor allows.
			DocumentoTestataMG parent = ((IEntityCollection)this).ParentEntity as DocumentoTestataMG;
			if (parent != null) {
				// Parent is assigned only for a DocumentoTestataMG owner. Otherwise the item keeps
				// whatever Parent it already had.
				item.Parent = parent;
			}
		}
	}
	
	public class DocumentoTestataPersonalizzataMG_Validations {
	}
}
