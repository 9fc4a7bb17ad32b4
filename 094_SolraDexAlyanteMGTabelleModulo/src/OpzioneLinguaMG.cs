/*
 * Maps rows of the MG5I_OPZLINGUA table to an entity identified by four values: CodicevarMg5f,
 * DittaCg18, OpzioneMg5e and LinguaMg52. The first three follow the parent OpzioneMG whenever one
 * is attached, and LinguaMg52 belongs to the row itself. While a parent is set, those three
 * getters read the parent's values, and the Parent setter copies them into the local fields.
 * Without a parent, the private setters store the values and push them into CurrentKey. The nested
 * OpzioneLinguaMGKey reads and writes through its owning entity when it has one, and Equals and
 * GetHashCode use the same four values.
 */
using System;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel.Common;
using System.ComponentModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region Entity Class
	
	[DataContract(IsReference=true)]
	[MetadataType(typeof(OpzioneLinguaMG_Validations))]
	public class OpzioneLinguaMG : BaseEntity, IEntityWithTypedKey<OpzioneLinguaMG.OpzioneLinguaMGKey>
	{
	
		#region static stuff
	
		/// <summary>
		/// Column names in the database table, one constant per mapped property.
		/// </summary>
		public new static class DatabaseInformations
		{
			public const string TableName = "MG5I_OPZLINGUA";
			public const string CodicevarMg5f = "MG5I_CODICEVAR_MG5F";
			public const string Descr = "MG5I_DESCR";
			public const string DittaCg18 = "MG5I_DITTA_CG18";
			public const string IdmediaCg99 = "MG5I_IDMEDIA_CG99";
			public const string LinguaMg52 = "MG5I_LINGUA_MG52";
			public const string OpzioneMg5e = "MG5I_OPZIONE_MG5E";
		}
		
		/// <summary>
		/// Entity, set and property names as strings, matching the members below.
		/// </summary>
		public new static class Informations
		{
			public const string EntityName = "OpzioneLinguaMG";
			public const string EntitySetName = "OpzioneLinguaMGSet";
			public const string CodicevarMg5f = "CodicevarMg5f";
			public const string Descr = "Descr";
			public const string DittaCg18 = "DittaCg18";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string LinguaMg52 = "LinguaMg52";
			public const string OpzioneMg5e = "OpzioneMg5e";
			public const string Parent = "Parent";
		}
		
		/// <summary>
		/// Registers the validation metadata class with TypeDescriptor, so attributes declared on
		/// OpzioneLinguaMG_Validations are reported as if they were declared on this type.
		/// </summary>
		static OpzioneLinguaMG()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(OpzioneLinguaMG), typeof(OpzioneLinguaMG_Validations)), typeof(OpzioneLinguaMG));
		}
		#endregion

		#region local fields
		
		private string _codicevarMg5f;
		[DataMember()]
		[Mandatory()]
		[MaxTextLength(20)]
		internal string CodicevarMg5f
		{
			get
			{
				// While a parent is attached the parent's value is returned, so a later change on
				// the parent shows here without any copying.
				if(Parent != null)
				{
					return (string)Parent.GetPropertyValue("CodicevarMg5f");
				}
				else
				{
					return _codicevarMg5f;
				}
			}
			private set
			{
				// Only a detached entity raises events and updates the key. Updating CurrentKey
				// calls back into this setter through the key's own setter; that second call finds
				// the value already stored and takes the else branch, which ends the loop.
				if (!object.Equals(value, _codicevarMg5f) && Parent == null)
				{
					OnPropertyChanging("CodicevarMg5f");
					_codicevarMg5f = value;
					CurrentKey.CodicevarMg5f = value;
					OnPropertyChanged("CodicevarMg5f");
				}
				else
				{
					// Reached with a parent attached, as during the Parent setter, so copying the
					// parent's values raises no change events.
					_codicevarMg5f = value;
				}
			}
		}
		
		private string _descr;
		[DataMember()]
		[Mandatory()]
		[MaxTextLength(160)]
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
		
		private decimal _dittaCg18;
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		internal decimal DittaCg18
		{
			get
			{
				if(Parent != null)
				{
					// If the parent returns null here, the unboxing cast to decimal throws.
					return (decimal)Parent.GetPropertyValue("DittaCg18");
				}
				else
				{
					return _dittaCg18;
				}
			}
			private set
			{
				// Same pattern as CodicevarMg5f: events and the key update happen only when there
				// is no parent.
				if (!object.Equals(value, _dittaCg18) && Parent == null)
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					CurrentKey.DittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
				else
				{
					_dittaCg18 = value;
				}
			}
		}
		
		/// <summary>
		/// Optional, unlike the other numeric field; null compares equal only to null.
		/// </summary>
		private decimal? _idmediaCg99;
		[DataMember()]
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
		
		/// <summary>
		/// Part of the key, but it is not taken from the parent and its setter does not touch
		/// CurrentKey; a bound key reads it back through EntityOwner instead.
		/// </summary>
		private string _linguaMg52;
		[DataMember()]
		[MaxTextLength(4)]
		public string LinguaMg52
		{
			get
			{
				return _linguaMg52;
			}
			set
			{
				if (!object.Equals(value, _linguaMg52))
				{
					OnPropertyChanging("LinguaMg52");
					_linguaMg52 = value;
					OnPropertyChanged("LinguaMg52");
				}
			}
		}
		
		private string _opzioneMg5e;
		[DataMember()]
		[MaxTextLength(20)]
		internal string OpzioneMg5e
		{
			get
			{
				if(Parent != null)
				{
					// Reads the parent's property named "MG5E_OPZIONE", while the other two
					// inherited values use the same name as here.
					return (string)Parent.GetPropertyValue("MG5E_OPZIONE");
				}
				else
				{
					return _opzioneMg5e;
				}
			}
			private set
			{
				if (!object.Equals(value, _opzioneMg5e) && Parent == null)
				{
					OnPropertyChanging("OpzioneMg5e");
					_opzioneMg5e = value;
					CurrentKey.OpzioneMg5e = value;
					OnPropertyChanged("OpzioneMg5e");
				}
				else
				{
					_opzioneMg5e = value;
				}
			}
		}
		#endregion

		#region Extended Properties
		
		public OpzioneLinguaMGKey CurrentKey
		{
			// Typed view of the key held by the base class; when bound, its properties go through
			// this entity.
			get { return (OpzioneLinguaMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		
		[DataMember()]
		public OpzioneMG Parent
		{
			// Null when no parent is attached or when the stored parent is not an OpzioneMG.
			get {return ((IEntity)this).ParentEntity as OpzioneMG; }
			internal set
			{
				// ParentEntity is stored first, so the three assignments below see a non-null
				// Parent and take the setters' silent branch, writing only the local fields.
				// Detaching with null copies nothing, so the fields keep the last values taken
				// from the parent.
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					if(value != null)
					{
						CodicevarMg5f = (string)Parent.GetPropertyValue("CodicevarMg5f");
						DittaCg18 = (decimal)Parent.GetPropertyValue("DittaCg18");
						OpzioneMg5e = (string)Parent.GetPropertyValue("MG5E_OPZIONE");
					}
					OnPropertyChanged("Parent");
				}
			}
		}
		#endregion

		#region POCO Support

		/// <summary>
		/// The cast assumes obj is an OpzioneLinguaMG once base.Equals has returned true.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
				return false;
			var other = (OpzioneLinguaMG)obj;
			if (!object.Equals(this.CodicevarMg5f, other.CodicevarMg5f)) return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.LinguaMg52, other.LinguaMg52)) return false;
			if (!object.Equals(this.OpzioneMg5e, other.OpzioneMg5e)) return false;
			// After the four key values match, the base class's check for added items runs, and
			// then any ExtendEquals that a subtype supplies.
			if (!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var extendable = this as ICanExtendEntityEquals<OpzioneLinguaMG>;
			if (extendable == null) return true;
			return extendable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// XOR of the key values' hashes, with 0 for a null string, so entities that are equal
			// by key get the same hash unless an extension adds more.
			int initialHashcode = (this.CodicevarMg5f != null? this.CodicevarMg5f.GetHashCode(): 0) ^ (this.DittaCg18.GetHashCode()) ^ (this.LinguaMg52 != null? this.LinguaMg52.GetHashCode(): 0) ^ (this.OpzioneMg5e != null? this.OpzioneMg5e.GetHashCode(): 0);
			var extendable = this as ICanExtendEntityEquals<OpzioneLinguaMG>;
			if (extendable == null) return initialHashcode;
			return initialHashcode ^ extendable.ExtendGetHashCode();
		}

		public static bool operator ==(OpzioneLinguaMG obj, OpzioneLinguaMG other)
		{
			if (ReferenceEquals(obj, null)) return ReferenceEquals(other, null); // handles (null == null)
			return obj.Equals(other);
		}

		public static bool operator !=(OpzioneLinguaMG obj, OpzioneLinguaMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Members

		/// <summary>
		/// Unbound key: its properties use its own backing fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new OpzioneLinguaMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Bound key; the cast throws if currentEntity is another entity type.
			return new OpzioneLinguaMGKey((OpzioneLinguaMG)currentEntity);
		}
		#endregion

		#region Entity Key

		[DataContract(IsReference=true)]
		public class OpzioneLinguaMGKey : BaseKey
		{
			/// <summary>
			/// Used only while the key has no EntityOwner.
			/// </summary>
			private string _codicevarMg5f;
			private decimal _dittaCg18;
			private string _linguaMg52;
			private string _opzioneMg5e;
			
			#region Constructors
			
			public OpzioneLinguaMGKey()
				: base()
			{
			}

			public OpzioneLinguaMGKey(OpzioneLinguaMG currentEntity)
				: base(currentEntity)
			{
			}
			#endregion

			#region Key Properties

			[DataMember()]
			public string CodicevarMg5f
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((OpzioneLinguaMG)EntityOwner).CodicevarMg5f;
					}
					else
					return _codicevarMg5f;
				}
				set
				{
					// Writes the local field, then the owner's property. If the owner has a
					// parent, the owner's getter still returns the parent's value, so the write is
					// not visible through this key.
					_codicevarMg5f = value;
					if (EntityOwner != null)
					{
						((OpzioneLinguaMG)EntityOwner).CodicevarMg5f = value;
					}
				}
			}

			[DataMember()]
			public decimal DittaCg18
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((OpzioneLinguaMG)EntityOwner).DittaCg18;
					}
					else
					return _dittaCg18;
				}
				set
				{
					_dittaCg18 = value;
					if (EntityOwner != null)
					{
						((OpzioneLinguaMG)EntityOwner).DittaCg18 = value;
					}
				}
			}

			[DataMember()]
			public string LinguaMg52
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((OpzioneLinguaMG)EntityOwner).LinguaMg52;
					}
					else
					return _linguaMg52;
				}
				set
				{
					_linguaMg52 = value;
					if (EntityOwner != null)
					{
						((OpzioneLinguaMG)EntityOwner).LinguaMg52 = value;
					}
				}
			}

			[DataMember()]
			public string OpzioneMg5e
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((OpzioneLinguaMG)EntityOwner).OpzioneMg5e;
					}
					else
					return _opzioneMg5e;
				}
				set
				{
					_opzioneMg5e = value;
					if (EntityOwner != null)
					{
						((OpzioneLinguaMG)EntityOwner).OpzioneMg5e = value;
					}
				}
			}

			#endregion
		}
		#endregion

	}
	#endregion

}
