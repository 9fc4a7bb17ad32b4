/*
 * Defines a serializable domain entity for an ISTAT activity, keyed by the string Codice. It
 * carries constants naming its properties and the table and columns behind them. Setters announce
 * changes through the base entity only when the value differs from the stored one. The nested key
 * reads and writes Codice on its owning entity when it has one, and otherwise keeps its own copy.
 * Equality adds a Codice comparison to the base entity's checks, and the hash is taken from Codice
 * alone.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
 namespace SolraDex.Alyante.CO_TabelleModulo {

	[MetadataType(typeof(AttivitaISTATCO_Validations))]
	[DataContract(IsReference = true)]
	public class AttivitaISTATCO: BaseEntity,IEntityWithTypedKey<global::SolraDex.Alyante.CO_TabelleModulo.AttivitaISTATCO.AttivitaISTATCOKey> {
		/*========================================================================
		 * Costanti per la serializzazione e per l'utilizzo in DataSource
		 * ========================================================================*/
		public static class Informations
		{
			 public const string EntityName = "AttivitaISTATCO";
			 public const string EntitySetName = "AttivitaISTATCOSet";
			 public const string Codice = "Codice";
			 public const string Descr = "Descr";
			 public const string IdmediaCg99 = "IdmediaCg99";
		}
		/// <summary>
		/// Informazioni di mapping su tabelle e campi sul db aziendale
		/// </summary>
		public static class DatabaseInformations
		{
			 public const string TableName = "CG06_TABATTISTAT";
			 /// <summary>
			 /// Each constant pairs with the same-named entry in Informations and gives the column
			 /// that backs that property.
			 /// </summary>
			 public const string Codice = "CG06_CODICE";
			 public const string Descr = "CG06_DESCR";
			 public const string IdmediaCg99 = "CG06_IDMEDIA_CG99";
		}
		[DataContract(IsReference = true)]
		public class AttivitaISTATCOKey : BaseKey
		{
			public AttivitaISTATCOKey():base()
			{
			}

			public AttivitaISTATCOKey(AttivitaISTATCO currentEntity):base(currentEntity)
			{
			}

			#region Chiavi
			private string _codice;
			[ DataMember]
			public string Codice { 
			get {
					// With an owner, the entity's current Codice is returned, so the key follows
					// later changes to the entity.
					if (EntityOwner != null) {
						return ((AttivitaISTATCO)EntityOwner).Codice;
					} else {
						return _codice;
					}
				}
				set {
					// The key keeps the value in its own field and also pushes it to the owner,
					// whose setter raises notifications only on a real change.
					_codice = value;
					if (EntityOwner != null) {
						((AttivitaISTATCO)EntityOwner).Codice = value;
					}
				}
			}
			#endregion
		}
		static AttivitaISTATCO()
		{
			// Registers the validations metadata class with TypeDescriptor, so attribute lookups
			// for this type through TypeDescriptor also see the attributes declared on
			// AttivitaISTATCO_Validations; runs once, before the type is first used.
			TypeDescriptor.AddProviderTransparent(
			  new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttivitaISTATCO), typeof(AttivitaISTATCO_Validations)),
			  typeof(AttivitaISTATCO));
		}
		
		/// <summary>
		/// Costruttore della classe AttivitaISTATCO.
		/// </summary>
		public AttivitaISTATCO():base()
		{
		}
		/*========================================================================
		 * Elementi di stato
		 * ========================================================================*/
		private string _codice;
		private string _descr;
		private System.Nullable<Decimal> _idmediaCg99;
		/*========================================================================
		 * Proprietà di entità
		 * ========================================================================*/
		[DataMember]
		[MaxTextLength(6)]
		[Mandatory()]
		public string Codice
		{
			get { return _codice;}
			set
			{
				// Object.Equals handles null on either side, so assigning the same code again, or
				// null over null, raises no events.
				if(!Object.Equals(value, _codice))
				{
					OnPropertyChanging("Codice");
					_codice = value;
					OnPropertyChanged("Codice");
				}
			}
		}

		[DataMember]
		[MaxTextLength(50)]
		public string Descr
		{
			get { return _descr;}
			set
			{
				if(!Object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12,0)]
		
		public System.Nullable<Decimal> IdmediaCg99
		{
			get { return _idmediaCg99;}
			set
			{
				// Nullable decimal: going between null and a value raises events, while 12m to
				// 12.0m counts as no change.
				if(!Object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		public new AttivitaISTATCOKey CurrentKey
		{
			get
			{
				// Casts the key returned through IEntityWithKey to the typed key; a key of another
				// type throws InvalidCastException here.
				return (AttivitaISTATCOKey)(((IEntityWithKey)this).CurrentKey);
			}
		}

		public override Boolean Equals(object obj)
		{
			if(!base.Equals(obj))
				return false;

			AttivitaISTATCO other = obj as AttivitaISTATCO;
			// Codice is compared by ordinal, case-sensitive string equality, after the base checks
			// have passed.
			if(!Object.Equals(this.Codice, other.Codice)) return false;
			if(!base.CustomEqualityEvaluationForAddedItems(other)) return false;
			var customizable = this as ICanExtendEntityEquals<AttivitaISTATCO>;
			if(customizable == null)
				return true;
			return customizable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// A null Codice hashes to 0, so every entity without a code shares that one hash
			// value.
			var hashCode = (Codice != null ? Codice.GetHashCode() : 0);
			var customizable = this as ICanExtendEntityEquals<AttivitaISTATCO>;
			if(customizable == null)
				return hashCode;
			return hashCode ^ customizable.ExtendGetHashCode();
		}

		public static Boolean operator ==(AttivitaISTATCO obj, AttivitaISTATCO other)
		{
			// A null left side is handled here because calling Equals on it would throw: null ==
			// null is true, and null == entity is false.
			if(Object.ReferenceEquals(obj, null))
				return Object.ReferenceEquals(other, null);
			return obj.Equals(other);
		}

		public static Boolean operator !=(AttivitaISTATCO obj, AttivitaISTATCO other)
		{
			return !(obj == other);
		}

		public override IEntityKey CreateKey()
		{
			return new AttivitaISTATCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Binds the new key to the given entity; an entity of another type throws
			// InvalidCastException at this cast.
			return new AttivitaISTATCOKey((AttivitaISTATCO)currentEntity);
		}
	}
}
