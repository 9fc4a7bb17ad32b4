/*
 * Defines the entity for a row of CG0L_DESLINGUA, a description linked to a language, with a
 * composite key of Idprov and Provid. Inside the class, the internal foreign-key value
 * CodLinguaMg52 is set only by the LinguaCO navigation setter, which copies the linked language's
 * CodLingua into it. A relation can also be set from a LinguaCO key alone through
 * SetExternal_LinguaCO_FromKey. Setters notify only on a real change. The nested key reads and
 * writes through to its owning entity, and Equals and GetHashCode are built on the two key
 * properties.
 */
using System;
using System.ComponentModel;
using System.Data.SqlClient;
using System.Dynamic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	[DataContract(IsReference = true)]
	[MetadataType(typeof(DescrizioneLinguaCO_Validations))]
	public class DescrizioneLinguaCO : BaseEntity, IEntityWithTypedKey<DescrizioneLinguaCO.DescrizioneLinguaCOKey>
	{
		private String _codLinguaMg52;
		private String _descrizione;
		private Decimal _iddeslin;
		private Decimal _idprov;
		private Decimal _provid;
		/// <summary>
		/// The linked language; the LinguaCO setter keeps it in step with _codLinguaMg52.
		/// </summary>
		private LinguaCO _linguaCO;
	
		static DescrizioneLinguaCO()
		{
			// Runs once per type, exposing the attributes from DescrizioneLinguaCO_Validations
			// through this type's TypeDescriptor.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DescrizioneLinguaCO), typeof(DescrizioneLinguaCO_Validations)), typeof(DescrizioneLinguaCO));
		}
	
		#region Factory
	
		/// <summary>
		/// Create a new DescrizioneLinguaCO object.
		/// </summary>
		public DescrizioneLinguaCO()
		{
	
		}
	
		#endregion
		#region Primitive/Complex properties

		/// <summary>
		/// Foreign-key code of the linked language. Because the setter is private, code in this
		/// class changes it only as a side effect of assigning LinguaCO.
		/// </summary>
		[DataMemberAttribute()]
		[Mandatory()]
		[MaxTextLength(4)]
		internal String CodLinguaMg52
		{
			get
			{
				return _codLinguaMg52;
			}
			private set
			{
				if (!Object.Equals(value, _codLinguaMg52))
				{
					OnPropertyChanging("CodLinguaMg52");
					_codLinguaMg52 = value;
					OnPropertyChanged("CodLinguaMg52");
				}
			}
		}

		[DataMemberAttribute()]
		[MaxTextLength(512)]
		public String Descrizione
		{
			get
			{
				return _descrizione;
			}
			set
			{
				if (!Object.Equals(value, _descrizione))
				{
					OnPropertyChanging("Descrizione");
					_descrizione = value;
					OnPropertyChanged("Descrizione");
				}
			}
		}

		/// <summary>
		/// Decimal values are compared by value after boxing, so replacing 1m with 1.0m counts as
		/// no change and raises nothing.
		/// </summary>
		[DataMemberAttribute()]
		[Mandatory()]
		[WellFormedNumber(18, 0)]
		public Decimal Iddeslin
		{
			get
			{
				return _iddeslin;
			}
			set
			{
				if (!Object.Equals(value, _iddeslin))
				{
					OnPropertyChanging("Iddeslin");
					_iddeslin = value;
					OnPropertyChanged("Iddeslin");
				}
			}
		}

		[DataMemberAttribute()]
		[Mandatory()]
		[WellFormedNumber(18, 0)]
		public Decimal Idprov
		{
			get
			{
				return _idprov;
			}
			set
			{
				if (!Object.Equals(value, _idprov))
				{
					OnPropertyChanging("Idprov");
					_idprov = value;
					OnPropertyChanged("Idprov");
				}
			}
		}

		/// <summary>
		/// Second half of the composite key together with Idprov; both are read by the key class,
		/// Equals and GetHashCode.
		/// </summary>
		[DataMemberAttribute()]
		[Mandatory()]
		public Decimal Provid
		{
			get
			{
				return _provid;
			}
			set
			{
				if (!Object.Equals(value, _provid))
				{
					OnPropertyChanging("Provid");
					_provid = value;
					OnPropertyChanged("Provid");
				}
			}
		}

		#endregion
		#region Navigation properties
		[DataMemberAttribute()]
		[Mandatory()]
		[ExternalRelation()]
		public LinguaCO LinguaCO
		{
			get
			{
				return _linguaCO;
			}
			set
			{
				// Object.Equals goes through LinguaCO's overridden Equals, which compares
				// CodLingua. Another instance that compares equal there is treated as no change
				// and is not stored.
				if (!Object.Equals(value, _linguaCO))
				{
					OnPropertyChanging("LinguaCO");
					// The field is written before the code is copied, so the read of LinguaCO just
					// below sees the new object.
					this._linguaCO = value;
					if ((value != null))
					{
						// Reads the linked language's code by the name "CodLingua", which matches
						// LinguaCO's property. The private setter raises its own changing and
						// changed pair nested inside the pair for LinguaCO.
						CodLinguaMg52 = (String)LinguaCO.GetPropertyValue("CodLingua");
					}
					else
					{
						// Clearing the relation also sets the foreign-key code back to null.
						CodLinguaMg52 = default(String);
					}
					OnPropertyChanged("LinguaCO");
				}
			}
		}
		/// <summary>
		/// Sets the relation from a key rather than an entity, passing the same name as
		/// Informations.LinguaCO. This method itself does not touch _linguaCO or CodLinguaMg52.
		/// </summary>
		public void SetExternal_LinguaCO_FromKey(LinguaCO.LinguaCOKey externalKey)
		{
			LoadExternal("LinguaCO", externalKey);
		}

		#endregion
	
		#region Custom informations
		/// <summary>
		/// Support informations, constants wich identify Entity properties and Entity relations
		/// </summary>
		public static class Informations
		{
			public const String EntityName = "DescrizioneLinguaCO";
			public const String EntitySetName = "DescrizioneLinguaCOSet";
			
			public const String CodLinguaMg52 = "CodLinguaMg52";
			public const String Descrizione = "Descrizione";
			public const String Iddeslin = "Iddeslin";
			public const String Idprov = "Idprov";
			public const String Provid = "Provid";
			public const String LinguaCO = "LinguaCO";
		}
		
		/// <summary>
		/// Support informations, constants wich identify Entity database informations
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Table and column names. CodLinguaMg52 maps to CG0L_CODLINGUA_MG52, the column that
			/// holds the linked language's code; LinguaCO has no column constant because it is a
			/// relation.
			/// </summary>
			public const String TableName = "CG0L_DESLINGUA";

			public const String CodLinguaMg52 = "CG0L_CODLINGUA_MG52";
			public const String Descrizione = "CG0L_DESCRIZIONE";
			public const String Iddeslin = "CG0L_IDDESLIN";
			public const String Idprov = "CG0L_IDPROV";
			public const String Provid = "CG0L_PROVID";
		}
		#endregion
	
		#region Entity key
		public DescrizioneLinguaCOKey CurrentKey
		{
			get
			{
				return (DescrizioneLinguaCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}
	
		[DataContract(IsReference = true)]
		public class DescrizioneLinguaCOKey : BaseKey
		{
			/// <summary>
			/// Local key values, used only while no entity owner is attached.
			/// </summary>
			private Decimal _idprov;
			private Decimal _provid;
	
			public DescrizioneLinguaCOKey()
			{ }
	
			public DescrizioneLinguaCOKey(DescrizioneLinguaCO currentEntity) : base(currentEntity)
			{ }
	
			[DataMemberAttribute()]
			public Decimal Idprov
			{
				get
				{
					// While attached, the value is read from the entity, so the key follows later
					// edits to Idprov.
					if (EntityOwner != null)
					{
						return ((DescrizioneLinguaCO)EntityOwner).Idprov;
					}
					else
						return _idprov;
				}
				set
				{
					// Writes both the local copy and, when attached, the entity, raising the
					// entity's notifications if the value differs.
					_idprov = value;
					if (EntityOwner != null)
					{
						((DescrizioneLinguaCO)EntityOwner).Idprov = value;
					}
				}
			}
	
			[DataMemberAttribute()]
			public Decimal Provid
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((DescrizioneLinguaCO)EntityOwner).Provid;
					}
					else
						return _provid;
				}
				set
				{
					_provid = value;
					if (EntityOwner != null)
					{
						((DescrizioneLinguaCO)EntityOwner).Provid = value;
					}
				}
			}
		}
	
		#endregion
	
		#region Custom equality overrides and operators

		/// <summary>
		/// Determines whether the specified object is equal to the current object.
		/// </summary>
		/// <param name="obj">The object to compare with the current object.</param>
		/// <returns><c>true</c> if the specified object  is equal to the current object; otherwise, <c>false</c>.</returns>
		public override bool Equals( object obj )
		{
			// Both key parts must match after base.Equals; Descrizione, CodLinguaMg52 and LinguaCO
			// are not compared here.
			if (!base.Equals(obj)) return false;
			DescrizioneLinguaCO compare = (DescrizioneLinguaCO)obj;
			if (!Object.Equals(Idprov, compare.Idprov)) return false; // key
			if (!Object.Equals(Provid, compare.Provid)) return false; // key
			if (!CustomEqualityEvaluationForAddedItems(compare)) return false;
		
			// Other properties comparison, if implements ICanExtendEntityEquals<DescrizioneLinguaCO> interface
			ICanExtendEntityEquals<DescrizioneLinguaCO> extension = this as ICanExtendEntityEquals<DescrizioneLinguaCO>;
			if (extension == null)
				return true;
			else
				return extension.ExtendEquals(compare);
		}
		
		/// <summary>
		/// Serves as a hash function for a particular type. 
		/// </summary>
		/// <returns>A hash code for the current object.</returns>
		public override int GetHashCode()
		{
			// Combines the two key hashes with XOR, which ignores order, so keys (1, 2) and (2, 1)
			// hash alike. Equals still tells them apart because it compares each part with its own
			// counterpart.
			int hash = Idprov.GetHashCode() ^ Provid.GetHashCode(); // Get hash code for key properties
		
			// Other properties gethashcode, if implements ICanExtendEntityEquals<DescrizioneLinguaCO> interface
			ICanExtendEntityEquals<DescrizioneLinguaCO> extension = this as ICanExtendEntityEquals<DescrizioneLinguaCO>;
			if (extension == null)
				return hash;
			else
				return hash ^ extension.ExtendGetHashCode();
		}

		public static bool operator ==(DescrizioneLinguaCO obj, DescrizioneLinguaCO other)
		{
		    // A null left operand is handled without calling Equals; two nulls are equal.
		    if (obj is null)
		        return other is null;
		    return obj.Equals(other);
		}

		public static bool operator !=(DescrizioneLinguaCO obj, DescrizioneLinguaCO other)
		{
			// Defined through == so the two operators always give opposite answers.
			return !(obj == other);
		}
		#endregion

		public override IEntityKey CreateKey()
		{
			// Builds a key without passing any entity to the base constructor.
			return new DescrizioneLinguaCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Binds the new key to the given entity; the cast throws if it is of another type.
			return new DescrizioneLinguaCOKey((DescrizioneLinguaCO)currentEntity);
		}
	}
}
