/*
 * Models one row of table CG13_AGENZIE: an agency identified by the pair CodiceAgenziaCO plus
 * CodiceBanca, with Descr, Localita, Prov and an optional document id. Each setter raises
 * OnPropertyChanging and OnPropertyChanged around the write, and only when the value changes.
 * Assigning the BancaCO relation copies that bank's CodiceBanca into the key field. Equality,
 * hashing and the nested AgenziaCOKey all use the same two codes. When the key has an owning
 * entity, it reads and writes through to that entity.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	/// <summary>
	/// Classe che rappresenta un item della collection AgenziaCOSet
	/// </summary>
	[MetadataType(typeof(AgenziaCO_Validations))]
	[DataContract(IsReference = true)]
	public class AgenziaCO : BaseEntity, IEntityWithTypedKey<AgenziaCO.AgenziaCOKey>
	{
		static AgenziaCO()
		{
			// Registers AgenziaCO_Validations with TypeDescriptor as the metadata source for this
			// type, so attribute lookups through TypeDescriptor also see what the metadata class
			// declares. A static constructor runs once, before the type is first used.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AgenziaCO), typeof(AgenziaCO_Validations)), typeof(AgenziaCO));
		}
		
		public AgenziaCO()
			: base()
		{
		}
		
		#region Properties
		
		private decimal _codiceAgenziaCO;
		/// <summary>
		/// Codice dell'agenzia.
		/// </summary>
		[Mandatory]
		[WellFormedNumber(5, 0)]
		[DataMember]
		public decimal CodiceAgenziaCO
		{
			get
			{
				return _codiceAgenziaCO;
			}
			set
			{
				// object.Equals boxes both decimals and compares them by value, so setting the
				// current code again raises no events. Decimal equality ignores scale, so 5 and
				// 5.0 count as the same.
				if (!object.Equals(value, _codiceAgenziaCO))
				{
					OnPropertyChanging("CodiceAgenziaCO");
					_codiceAgenziaCO = value;
					OnPropertyChanged("CodiceAgenziaCO");
				}
			}
		}
		
		/// <summary>
		/// Second half of the key. Besides direct assignment, the BancaCO setter rewrites it
		/// whenever the relation changes.
		/// </summary>
		private decimal _codiceBanca;
		/// <summary>
		/// Codice della banca.
		/// </summary>
		[Mandatory]
		[WellFormedNumber(5, 0)]
		[DataMember]
		public decimal CodiceBanca
		{
			get
			{
				return _codiceBanca;
			}
			set
			{
				if (!object.Equals(value, _codiceBanca))
				{
					OnPropertyChanging("CodiceBanca");
					_codiceBanca = value;
					OnPropertyChanged("CodiceBanca");
				}
			}
		}
		
		private string _descr;
		[MaxTextLength(40)]
		[DataMember]
		public string Descr
		{
			get
			{
				return _descr;
			}
			set
			{
				if (!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}
	
		private decimal? _idmediaCg99;
		/// <summary>
		/// Id del documento associato.
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99
		{
			get
			{
				return _idmediaCg99;
			}
			set
			{
				if (!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		
		private string _localita;
		[MaxTextLength(40)]
		[DataMember]
		public string Localita
		{
			get
			{
				return _localita;
			}
			set
			{
				if (!object.Equals(value, _localita))
				{
					OnPropertyChanging("Localita");
					_localita = value;
					OnPropertyChanged("Localita");
				}
			}
		}
		
		private string _prov;
		[MaxTextLength(2)]
		[DataMember]
		public string Prov
		{
			get
			{
				return _prov;
			}
			set
			{
				if (!object.Equals(value, _prov))
				{
					OnPropertyChanging("Prov");
					_prov = value;
					OnPropertyChanged("Prov");
				}
			}
		}
	
		#region External properties
		
		
		private BancaCO _bancaCO;
		/// <summary>
		/// BancaCO
		/// </summary>
		[Mandatory]
		[ExternalRelation]
		[DataMember]
		public BancaCO BancaCO
		{
			get
			{
				return _bancaCO;
			}
			set
			{
				// The field is written before the code is read back from it. The nested
				// CodiceBanca assignment fires its own change events between this property's
				// changing and changed notices.
				if (!object.Equals(value, _bancaCO))
				{
					OnPropertyChanging("BancaCO");
					_bancaCO = value;
					if (value != null)
					{
						// The cast unboxes, so GetPropertyValue must return a boxed decimal or an
						// InvalidCastException is thrown. Example: a bank whose CodiceBanca is 12
						// sets this CodiceBanca to 12.
						this.CodiceBanca = (decimal)this.BancaCO.GetPropertyValue("CodiceBanca");
					}
					else
					{
						// Clearing the relation resets the key code to 0 rather than keeping the
						// old bank's code.
						this.CodiceBanca = decimal.Zero;
					}
					OnPropertyChanged("BancaCO");
				}
			}
		}
		
		public void SetExternal_BancaCO_FromKey(BancaCO.BancaCOKey externalKey)
		{
			// The string must equal the property name BancaCO, which is also published as
			// Informations.BancaCO.
			this.LoadExternal("BancaCO", externalKey);
		}
		#endregion
		#endregion
		
		/// <summary>
		/// Hides the base CurrentKey with a typed view. The cast throws InvalidCastException if the
		/// stored key is not an AgenziaCOKey.
		/// </summary>
		new public AgenziaCO.AgenziaCOKey CurrentKey
		{
			get
			{
				return (AgenziaCO.AgenziaCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		#region Equality
		
		public override bool Equals(object obj)
		{
			// The cast below needs base.Equals to have returned false for null and for other
			// types; otherwise it throws InvalidCastException.
			if (!base.Equals(obj))
				return false;
			AgenziaCO other = (AgenziaCO)obj;
			// Only the two key codes are compared. Descr, Localita, Prov, IdmediaCg99 and the
			// BancaCO reference play no part.
			if (!object.Equals(this.CodiceAgenziaCO, other.CodiceAgenziaCO))
				return false;
			if (!object.Equals(this.CodiceBanca, other.CodiceBanca))
				return false;
			if (!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
			// test for the CanExtend
			ICanExtendEntityEquals<AgenziaCO> currentAsSpecifiedEntity = this as ICanExtendEntityEquals<AgenziaCO>;
			// Unless this instance also implements ICanExtendEntityEquals, the test ends here; an
			// implementer adds conditions through ExtendEquals.
			if (currentAsSpecifiedEntity == null)
				return true;
			return currentAsSpecifiedEntity.ExtendEquals(other);
		}
		
		public override int GetHashCode()
		{
			int hashCode = 0;
			// XOR of the two code hashes: equal codes cancel, so agency 5 with bank 5 hashes to 0,
			// and 5/3 collides with 3/5. Changing a code while the entity is in a hashed
			// collection changes its hash.
			hashCode = hashCode ^ this.CodiceAgenziaCO.GetHashCode();
			hashCode = hashCode ^ this.CodiceBanca.GetHashCode();
			ICanExtendEntityEquals<AgenziaCO> currentAsSpecifiedEntity = this as ICanExtendEntityEquals<AgenziaCO>;
			if (currentAsSpecifiedEntity == null)
				return hashCode;
			return hashCode ^ currentAsSpecifiedEntity.ExtendGetHashCode();
		}
		
		public static bool operator ==(AgenziaCO obj, AgenziaCO other)
		{
			// Casting to object keeps the null tests from re-entering this operator. Two nulls are
			// equal and one null against an instance is unequal; otherwise Equals decides.
			return (object)obj != null ? obj.Equals(other) : (object)other == null;
		}
		
		public static bool operator !=(AgenziaCO obj, AgenziaCO other)
		{
			return !(obj == other);
		}
		
		#endregion
		
		#region Key Management
		
		public override IEntityKey CreateKey()
		{
			return new AgenziaCO.AgenziaCOKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AgenziaCO.AgenziaCOKey((AgenziaCO)currentEntity);
		}
		
		[DataContract(IsReference = true)]
		public class AgenziaCOKey : BaseKey
		{
			private decimal _codiceAgenziaCO;
			private decimal _codiceBanca;
		
			public AgenziaCOKey()
				: base()
			{
			}
			
			public AgenziaCOKey(AgenziaCO currentEntity)
				: base(currentEntity)
			{
			}
			
			#region Properties
			
			/// <summary>
			/// Codice dell'agenzia.
			/// </summary>
			[DataMember]
			public decimal CodiceAgenziaCO
			{
				get
				{
					// With an owner, the key reports the entity's current code, so later edits to
					// the entity show through the key.
					if (EntityOwner != null)
					{
						return ((AgenziaCO)EntityOwner).CodiceAgenziaCO;
					}
					return this._codiceAgenziaCO;
				}
				set
				{
					// Writes the local field and also pushes the value into the owner, which
					// raises the entity's change events when the code differs.
					this._codiceAgenziaCO = value;
					if (EntityOwner != null)
					{
						((AgenziaCO)EntityOwner).CodiceAgenziaCO = value;
					}
				}
			}

			/// <summary>
			/// Codice della banca.
			/// </summary>
			[DataMember]
			public decimal CodiceBanca
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((AgenziaCO)EntityOwner).CodiceBanca;
					}
					return this._codiceBanca;
				}
				set
				{
					this._codiceBanca = value;
					if (EntityOwner != null)
					{
						((AgenziaCO)EntityOwner).CodiceBanca = value;
					}
				}
			}
			#endregion
		}
		
		#endregion
		
		#region DatabaseInformations
		
		/// <summary>
		/// Informazioni sulla tabella e le colonne del database
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Nome della tabella: CG13_AGENZIE
			/// </summary>
			public const string TableName = "CG13_AGENZIE";
			/// <summary>
			/// Codice dell'agenzia.
			/// </summary>
			public const string CodiceAgenziaCO = "CG13_CODCAB";
			/// <summary>
			/// Codice della banca.
			/// </summary>
			public const string CodiceBanca = "CG13_BANCA_CG12";
			public const string Descr = "CG13_DESCR";
			/// <summary>
			/// Id del documento associato.
			/// </summary>
			public const string IdmediaCg99 = "CG13_IDMEDIA_CG99";
			public const string Localita = "CG13_LOCALITA";
			public const string Prov = "CG13_PROV";
		}
		#endregion
		
		#region Informations
		
		/// <summary>
		/// Informazioni di Entity
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Nome dell'Entity: AgenziaCO
			/// </summary>
			public const string EntityName = "AgenziaCO";
			
			/// <summary>
			/// Nome del EntitySet: AgenziaCOSet
			/// </summary>
			public const string EntitySetName = "AgenziaCOSet";
			
			#region Properties
			
			/// <summary>
			/// Codice dell'agenzia.
			/// </summary>
			public const string CodiceAgenziaCO = "CodiceAgenziaCO";
			
			/// <summary>
			/// Codice della banca.
			/// </summary>
			public const string CodiceBanca = "CodiceBanca";
			
			public const string Descr = "Descr";
			
			/// <summary>
			/// Id del documento associato.
			/// </summary>
			public const string IdmediaCg99 = "IdmediaCg99";
			
			public const string Localita = "Localita";
			
			public const string Prov = "Prov";
			#endregion
			
			#region Navigation Properties
			
			/// <summary>
			/// BancaCO
			/// </summary>
			public const string BancaCO = "BancaCO";
			#endregion
			
			#region DeserializationLeveles
			
			/// <summary>
			/// Deserialization Levels
			/// </summary>
			public static class DeserializationLeveles
			{
				public const string DL_AgenziaCOBancaCO = @"{BancaCO}";
			}
			#endregion
		}
		#endregion
	}
}
