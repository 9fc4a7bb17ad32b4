/*
 * Defines the language entity mapped to MG52_LINGUE and keyed by CodLingua; DescrizioneLinguaCO
 * copies that code into its foreign key when linked. Properties notify only on a real change, and
 * CodLingua has an internal setter. The nested key class reads and writes through to the owning
 * entity while attached. Equals, GetHashCode and the operators all rest on CodLingua, so separate
 * instances with the same code can compare equal.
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
	[MetadataType(typeof(LinguaCO_Validations))]
	public class LinguaCO : BaseEntity, IEntityWithTypedKey<LinguaCO.LinguaCOKey>
	{
		/// <summary>
		/// Backing fields; writing them directly would skip the change notifications the setters
		/// raise.
		/// </summary>
		private String _codLingua;
		private String _descrlingua;
		private Nullable<Decimal> _idmediaCg99;
		private String _iso639;
		private String _siglalingua;
	
		static LinguaCO()
		{
			// Runs once per type, exposing the attributes from LinguaCO_Validations through this
			// type's TypeDescriptor.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(LinguaCO), typeof(LinguaCO_Validations)), typeof(LinguaCO));
		}
	
		#region Factory
	
		/// <summary>
		/// Create a new LinguaCO object.
		/// </summary>
		public LinguaCO()
		{
	
		}
	
		#endregion
		#region Primitive/Complex properties

		/// <summary>
		/// Key property, mandatory and at most 4 characters, the same limit as
		/// DescrizioneLinguaCO.CodLinguaMg52, which receives this value.
		/// </summary>
		[DataMemberAttribute()]
		[Mandatory()]
		[MaxTextLength(4)]
		public String CodLingua
		{
			get
			{
				return _codLingua;
			}
			// Internal setter: outside the assembly, the code changes through
			// LinguaCOKey.CodLingua, whose public setter writes through to this property.
			internal set
			{
				if (!Object.Equals(value, _codLingua))
				{
					OnPropertyChanging("CodLingua");
					_codLingua = value;
					OnPropertyChanged("CodLingua");
				}
			}
		}

		[DataMemberAttribute()]
		[MaxTextLength(40)]
		public String Descrlingua
		{
			get
			{
				return _descrlingua;
			}
			set
			{
				if (!Object.Equals(value, _descrlingua))
				{
					OnPropertyChanging("Descrlingua");
					_descrlingua = value;
					OnPropertyChanged("Descrlingua");
				}
			}
		}

		/// <summary>
		/// Nullable decimal: moving from null to a value, or back, raises notifications, while null
		/// over null raises nothing.
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(12, 0)]
		public Nullable<Decimal> IdmediaCg99
		{
			get
			{
				return _idmediaCg99;
			}
			set
			{
				if (!Object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMemberAttribute()]
		[MaxTextLength(6)]
		public String Iso639
		{
			get
			{
				return _iso639;
			}
			set
			{
				if (!Object.Equals(value, _iso639))
				{
					OnPropertyChanging("Iso639");
					_iso639 = value;
					OnPropertyChanged("Iso639");
				}
			}
		}

		[DataMemberAttribute()]
		[MaxTextLength(8)]
		public String Siglalingua
		{
			get
			{
				return _siglalingua;
			}
			set
			{
				if (!Object.Equals(value, _siglalingua))
				{
					OnPropertyChanging("Siglalingua");
					_siglalingua = value;
					OnPropertyChanged("Siglalingua");
				}
			}
		}

		#endregion
	
		#region Custom informations
		/// <summary>
		/// Support informations, constants wich identify Entity properties and Entity relations
		/// </summary>
		public static class Informations
		{
			public const String EntityName = "LinguaCO";
			public const String EntitySetName = "LinguaCOSet";
			
			public const String CodLingua = "CodLingua";
			public const String Descrlingua = "Descrlingua";
			public const String IdmediaCg99 = "IdmediaCg99";
			public const String Iso639 = "Iso639";
			public const String Siglalingua = "Siglalingua";
		}
		
		/// <summary>
		/// Support informations, constants wich identify Entity database informations
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Physical table and column names, paired by constant name with the properties, e.g.
			/// CodLingua maps to MG52_CODLINGUA.
			/// </summary>
			public const String TableName = "MG52_LINGUE";

			public const String CodLingua = "MG52_CODLINGUA";
			public const String Descrlingua = "MG52_DESCRLINGUA";
			public const String IdmediaCg99 = "MG52_IDMEDIA_CG99";
			public const String Iso639 = "MG52_ISO639";
			public const String Siglalingua = "MG52_SIGLALINGUA";
		}
		#endregion
	
		#region Entity key
		public LinguaCOKey CurrentKey
		{
			get
			{
				// Casts the untyped key exposed through IEntityWithKey to LinguaCOKey.
				return (LinguaCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}
	
		[DataContract(IsReference = true)]
		public class LinguaCOKey : BaseKey
		{
			private String _codLingua;
	
			public LinguaCOKey()
			{ }
	
			public LinguaCOKey(LinguaCO currentEntity) : base(currentEntity)
			{ }
	
			[DataMemberAttribute()]
			public String CodLingua
			{
				get
				{
					// While attached, the value is read from the entity, so the key follows later
					// edits to CodLingua.
					if (EntityOwner != null)
					{
						return ((LinguaCO)EntityOwner).CodLingua;
					}
					else
						return _codLingua;
				}
				set
				{
					// Setting the key also changes the entity's code when attached, which raises
					// its change notifications if the value differs.
					_codLingua = value;
					if (EntityOwner != null)
					{
						((LinguaCO)EntityOwner).CodLingua = value;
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
			if (!base.Equals(obj)) return false;
			LinguaCO compare = (LinguaCO)obj;
			// Only CodLingua is compared after base.Equals; Descrlingua, Iso639 and the other
			// properties are ignored. That is why DescrizioneLinguaCO's LinguaCO setter treats two
			// instances with the same code as no change.
			if (!Object.Equals(this.CodLingua, compare.CodLingua)) return false; // unique key
			if (!CustomEqualityEvaluationForAddedItems(compare)) return false;
		
			// Other properties comparison, if implements ICanExtendEntityEquals<LinguaCO> interface
			ICanExtendEntityEquals<LinguaCO> extension = this as ICanExtendEntityEquals<LinguaCO>;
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
			// Hashes only the key, matching Equals; a null code hashes to 0.
			int hash = this.CodLingua != null ? this.CodLingua.GetHashCode() : 0; // Get hash code for mandatory properties
		
			// Other properties gethashcode, if implements ICanExtendEntityEquals<LinguaCO> interface
			ICanExtendEntityEquals<LinguaCO> extension = this as ICanExtendEntityEquals<LinguaCO>;
			if (extension == null)
				return hash;
			else
				return hash ^ extension.ExtendGetHashCode();
		}

		public static bool operator ==(LinguaCO obj, LinguaCO other)
		{
		    // A null left operand is handled without calling Equals; two nulls are equal.
		    if (obj is null)
		        return other is null;
		    return obj.Equals(other);
		}

		public static bool operator !=(LinguaCO obj, LinguaCO other)
		{
			// Defined through == so the two operators always give opposite answers.
			return !(obj == other);
		}
		#endregion

		public override IEntityKey CreateKey()
		{
			// Builds a key without passing any entity to the base constructor.
			return new LinguaCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Binds the new key to the given language; the cast throws if currentEntity is of
			// another type.
			return new LinguaCOKey((LinguaCO)currentEntity);
		}
	}
}
