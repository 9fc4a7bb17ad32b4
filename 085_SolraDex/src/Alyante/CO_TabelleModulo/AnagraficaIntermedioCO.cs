/*
 * An entity row that can be serialized as a data contract, exposes change-notifying properties,
 * and has a typed key made of DittaCg18, Intermedio and Tipocf. Setting Descr also writes the text
 * into the language-description child set, tagged with Idprov and IdEntityWithDescriptions. The
 * nested key reads and writes through to its owning entity when one is attached, and uses its own
 * fields otherwise. Equality and hashing use only the three key fields, plus an optional extension
 * hook.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	/// <summary>
	/// Entity di tipo AnagraficaIntermedioCO dello schema Tabelle Modulo
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(AnagraficaIntermedioCO_Validations))]
	public class AnagraficaIntermedioCO : BaseEntity, IEntityWithTypedKey<AnagraficaIntermedioCO.AnagraficaIntermedioCOKey>
	{	
		/// <summary>
		/// Registers the validations class as this type's metadata provider with TypeDescriptor, so
		/// TypeDescriptor-based readers see the attributes declared on
		/// AnagraficaIntermedioCO_Validations as if they were on this class; the static constructor
		/// runs once, before the type is first used.
		/// </summary>
		static AnagraficaIntermedioCO()
		{
			TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaIntermedioCO), typeof(AnagraficaIntermedioCO_Validations)),
				typeof(AnagraficaIntermedioCO));
		}
		
		/// <summary>
		/// Costruttore di default.
		/// </summary>
		public AnagraficaIntermedioCO() : base()
		{
			// Writes the backing field directly rather than through the private setter, so no
			// change events fire during construction; PostSet_Descr later hands this value to the
			// description helper.
			_idEntityWithDescriptions = 16;
			// The field is still null here, so the internal setter always sees a change: it raises
			// both events and registers the new set through AddChildrenCollection.
			DescrizioniLingua = new DescrizioneLinguaCOSet(this);
		}

		
		/// <summary>
		/// Runs from the Descr setter only when the text actually changes; it uses whatever Idprov
		/// holds at that moment, because the Idprov setter never calls the helper again.
		/// </summary>
		private void PostSet_Descr(string value)
		{
			DescrizioniLinguaCOHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
		}

		
		#region Properties
		
		private string _descr;
		[DataMember]
		[MaxTextLength(80)]
		public string Descr
		{
			get { return _descr; }
			set 
			{
				// object.Equals compares the values, so assigning the same text again raises no
				// events and leaves the description set untouched.
				if (!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					// The description set is updated after the field is stored but before
					// PropertyChanged, so listeners of that event already see the synchronized
					// set.
					PostSet_Descr(value);
					OnPropertyChanged("Descr");
				}
			}
		}
		
		private decimal _dittaCg18;
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5,0)]
		public decimal DittaCg18
		{
			get { return _dittaCg18; }
			set 
			{
				if (!object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}
		
		private int? _idEntityWithDescriptions;
		[DataMember]
		public int? IdEntityWithDescriptions
		{
			get { return _idEntityWithDescriptions; }
			// The setter is private and the constructor bypasses it, so no code in this class ever
			// raises change events for this property.
			private set 
			{
				if (!object.Equals(value, _idEntityWithDescriptions))
				{
					OnPropertyChanging("IdEntityWithDescriptions");
					_idEntityWithDescriptions = value;
					OnPropertyChanged("IdEntityWithDescriptions");
				}
			}
		}
		
		private decimal? _idmediaCg99;
		[DataMember]
		[WellFormedNumber(12,0)]
		public decimal? IdmediaCg99
		{
			get { return _idmediaCg99; }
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
		
		private decimal _idprov;
		[DataMember]
		[Mandatory]
		[WellFormedNumber(18,0)]
		public decimal Idprov
		{
			get { return _idprov; }
			set 
			{
				if (!object.Equals(value, _idprov))
				{
					OnPropertyChanging("Idprov");
					_idprov = value;
					OnPropertyChanged("Idprov");
				}
			}
		}
		
		private decimal _intermedio;
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2,0)]
		public decimal Intermedio
		{
			get { return _intermedio; }
			set 
			{
				if (!object.Equals(value, _intermedio))
				{
					OnPropertyChanging("Intermedio");
					_intermedio = value;
					OnPropertyChanged("Intermedio");
				}
			}
		}
		
		private decimal _tipocf;
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1,0)]
		public decimal Tipocf
		{
			get { return _tipocf; }
			set 
			{
				if (!object.Equals(value, _tipocf))
				{
					OnPropertyChanging("Tipocf");
					_tipocf = value;
					OnPropertyChanged("Tipocf");
				}
			}
		}

		#endregion
		
		#region Relations
		
		/// <summary>
		/// Chiave della relazione padre/figlio
		/// </summary>
		public new AnagraficaIntermedioCOKey CurrentKey
		{
			// Hides the base CurrentKey by casting the key obtained through IEntityWithKey to the
			// nested key type; if that key is of another type, the cast throws
			// InvalidCastException.
			get { return (AnagraficaIntermedioCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		private DescrizioneLinguaCOSet _descrizioniLingua;
		[DataMember]
		[InternalMultipleRelation]
		public DescrizioneLinguaCOSet DescrizioniLingua
		{
			get
			{
				// Creates the set on first access when the field is null, for example when a
				// deserialized payload lacks it, because DataContractSerializer does not run the
				// constructor.
				if (_descrizioniLingua == null)
				{
					_descrizioniLingua = new DescrizioneLinguaCOSet(this);
					AddChildrenCollection(_descrizioniLingua);
				}
				return _descrizioniLingua;
			}
			internal set 
			{
				if (!object.Equals(value, _descrizioniLingua))
				{
					OnPropertyChanging("DescrizioniLingua");
					// Unregisters the old set before storing the new one, so the entity never
					// tracks both as children.
					if (_descrizioniLingua != null)
					{
						RemoveChildrenCollection(_descrizioniLingua);
					}
					_descrizioniLingua = value;
					AddChildrenCollection(_descrizioniLingua);
					OnPropertyChanged("DescrizioniLingua");
				}
			}
		}

		#endregion

		#region Equals and GetHashCode implementation
		
		public override bool Equals(object obj)
		{
			// The cast below depends on base.Equals having returned true for obj.
			if (!base.Equals(obj)) return false;
			AnagraficaIntermedioCO other = (AnagraficaIntermedioCO)obj;
			// Only the three key fields are compared; Descr, Idprov and IdmediaCg99 do not affect
			// equality.
			if (false
			|| !object.Equals(DittaCg18, other.DittaCg18)
			|| !object.Equals(Intermedio, other.Intermedio)
			|| !object.Equals(Tipocf, other.Tipocf)
			)
				return false;
			if (!CustomEqualityEvaluationForAddedItems(other)) return false;
			// If the type also implements ICanExtendEntityEquals, its ExtendEquals makes the final
			// decision; otherwise the instances are equal at this point.
			ICanExtendEntityEquals<AnagraficaIntermedioCO> extended = this as ICanExtendEntityEquals<AnagraficaIntermedioCO>;
			if (extended == null) return true;
			return extended.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// XOR of the same three fields that Equals compares, which keeps equal objects at
			// equal hashes; since XOR ignores order, swapping values between fields (Intermedio=1,
			// Tipocf=2 against Intermedio=2, Tipocf=1) gives the same hash, a collision that is
			// allowed.
			int result = DittaCg18.GetHashCode() ^ Intermedio.GetHashCode() ^ Tipocf.GetHashCode();
			ICanExtendEntityEquals<AnagraficaIntermedioCO> extended = this as ICanExtendEntityEquals<AnagraficaIntermedioCO>;
			if (extended == null) return result;
			return result ^ extended.ExtendGetHashCode();
		}

		public static bool operator == (AnagraficaIntermedioCO obj, AnagraficaIntermedioCO other)
		{
			// Casting to object avoids calling this operator recursively: two nulls are equal, a
			// null and a non-null are not, and a non-null left side defers to Equals.
			if (((object)obj) == null) return ((object)other) == null;
			return obj.Equals(other);
		}
		
		public static bool operator != (AnagraficaIntermedioCO obj, AnagraficaIntermedioCO other)
		{
			// Defined as the negation of ==, so both operators apply the same null rules.
			return !(obj == other);
		}
		
		public override IEntityKey CreateKey()
		{
			// A key with no owner, whose properties keep their own values.
			return new AnagraficaIntermedioCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// A key tied to the given entity, so its properties read and write the entity's
			// fields.
			return new AnagraficaIntermedioCOKey((AnagraficaIntermedioCO)currentEntity);
		}


		/// <summary>
		/// Nested key
		/// </summary>
		[DataContract(IsReference = true)]
		public class AnagraficaIntermedioCOKey : BaseKey
		{
			public AnagraficaIntermedioCOKey() : base() {}
			public AnagraficaIntermedioCOKey(AnagraficaIntermedioCO currentEntity) : base(currentEntity) {}

			private decimal _dittaCg18;
			[DataMember]
			public decimal DittaCg18
			{
				// An attached key reads the entity, so a value set directly on the entity (say
				// DittaCg18 = 5) shows up here; a detached key returns the last value assigned
				// through this setter.
				get { return (EntityOwner != null) ? ((AnagraficaIntermedioCO)EntityOwner).DittaCg18 : _dittaCg18; }
				set { 
					// Stores the value locally and also pushes it to the owner, so the key still
					// holds it after being detached.
					_dittaCg18 = value;
					if (EntityOwner != null)
					{
						((AnagraficaIntermedioCO)EntityOwner).DittaCg18 = value;
					}
				}
			}
			private decimal _intermedio;
			[DataMember]
			public decimal Intermedio
			{
				get { return (EntityOwner != null) ? ((AnagraficaIntermedioCO)EntityOwner).Intermedio : _intermedio; }
				set { 
					// Same read-through and write-through pattern as DittaCg18, applied to
					// Intermedio.
					_intermedio = value;
					if (EntityOwner != null)
					{
						((AnagraficaIntermedioCO)EntityOwner).Intermedio = value;
					}
				}
			}
			private decimal _tipocf;
			[DataMember]
			public decimal Tipocf
			{
				get { return (EntityOwner != null) ? ((AnagraficaIntermedioCO)EntityOwner).Tipocf : _tipocf; }
				set { 
					// Same pattern again for Tipocf, completing the three fields that Equals and
					// GetHashCode use.
					_tipocf = value;
					if (EntityOwner != null)
					{
						((AnagraficaIntermedioCO)EntityOwner).Tipocf = value;
					}
				}
			}
		}


		#endregion
		
		#region Nested type

		/// <summary>
		/// Informazioni sul database
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Nome tabella fisica di riferimento dell'entity
			/// </summary>
			public const string TableName = "CG40_ANADITTAINTER";
			/// <summary>
			/// Nome campo VariableProperty Descr (getter/setter property Descr)
			/// </summary>
			public const string Descr = "CG40_DESCR";
			/// <summary>
			/// Nome campo SimpleProperty DittaCg18 (getter/setter property DittaCg18)
			/// </summary>
			public const string DittaCg18 = "CG40_DITTA_CG18";
			/// <summary>
			/// Nome campo VariableProperty IdmediaCg99 (getter/setter property IdmediaCg99)
			/// </summary>
			public const string IdmediaCg99 = "CG40_IDMEDIA_CG99";
			/// <summary>
			/// Nome campo SimpleProperty Idprov (getter/setter property Idprov)
			/// </summary>
			public const string Idprov = "CG40_IDPROV";
			/// <summary>
			/// Nome campo SimpleProperty Intermedio (getter/setter property Intermedio)
			/// </summary>
			public const string Intermedio = "CG40_INTERMEDIO";
			/// <summary>
			/// Nome campo SimpleProperty Tipocf (getter/setter property Tipocf)
			/// </summary>
			public const string Tipocf = "CG40_TIPOCF";
		}
		
		/// <summary>
		/// Informazioni sull'entità
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Nome dell'entità
			/// </summary>
			public const string EntityName = "AnagraficaIntermedioCO";
			/// <summary>
			/// Nome dell'entitySet
			/// </summary>
			public const string EntitySetName = "AnagraficaIntermedioCOSet";
			/// <summary>
			/// Nome campo VariableProperty Descr (getter/setter property Descr)
			/// </summary>
			public const string Descr = "Descr";
			/// <summary>
			/// Nome campo SimpleProperty DittaCg18 (getter/setter property DittaCg18)
			/// </summary>
			public const string DittaCg18 = "DittaCg18";
			/// <summary>
			/// Nome campo VariableProperty IdEntityWithDescriptions (getter/setter property IdEntityWithDescriptions)
			/// </summary>
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			/// <summary>
			/// Nome campo VariableProperty IdmediaCg99 (getter/setter property IdmediaCg99)
			/// </summary>
			public const string IdmediaCg99 = "IdmediaCg99";
			/// <summary>
			/// Nome campo SimpleProperty Idprov (getter/setter property Idprov)
			/// </summary>
			public const string Idprov = "Idprov";
			/// <summary>
			/// Nome campo SimpleProperty Intermedio (getter/setter property Intermedio)
			/// </summary>
			public const string Intermedio = "Intermedio";
			/// <summary>
			/// Nome campo SimpleProperty Tipocf (getter/setter property Tipocf)
			/// </summary>
			public const string Tipocf = "Tipocf";
			/// <summary>
			/// Nome campo InternalMultipleRelation DescrizioniLingua (getter/setter property DescrizioniLingua)
			/// </summary>
			public const string DescrizioniLingua = "DescrizioniLingua";
		}
		#endregion
	}
}
