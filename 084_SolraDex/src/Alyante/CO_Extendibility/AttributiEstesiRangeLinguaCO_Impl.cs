/*
 * Represents one row of the table named in DatabaseInformations as a serializable entity, with
 * Idvalattrlng as its identity for equality, hashing and its typed key. Each property setter does
 * nothing when the value is unchanged; otherwise it places the field write between
 * OnPropertyChanging and OnPropertyChanged, passing the names in Informations. Once a Parent is
 * attached, IdvalattributoCo5d is no longer independent: its getter reads the parent's
 * "Idvalattributo" value, and the Parent setter copies that value in. The nested key reads and
 * writes Idvalattrlng through its owning entity when it has one, so the key and the entity stay in
 * step.
 */
#region Usings
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
#endregion

namespace SolraDex.Alyante.CO_Extendibility
{
	#region AttributiEstesiRangeLinguaCO
	#region Implementation

	[global::System.Runtime.Serialization.DataContract(IsReference = true)]
	[global::System.ComponentModel.DataAnnotations.MetadataType(typeof(SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO_Validations))]
	public partial class AttributiEstesiRangeLinguaCO : global::SolraDex.AlyCE.DomainModel.BaseEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<AttributiEstesiRangeLinguaCO.AttributiEstesiRangeLinguaCOKey>
	{
		/// <summary>
		/// Registers the validations class with TypeDescriptor as the metadata source for this
		/// type, so attribute lookups made through TypeDescriptor also see the rules declared
		/// there. As a static constructor it runs once, before the type is first used.
		/// </summary>
		static AttributiEstesiRangeLinguaCO()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO), typeof(SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO_Validations)), typeof(SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO));
		}

		public AttributiEstesiRangeLinguaCO()
		{
		}
	
		/// <summary>
		/// Language code, limited to 4 characters by MaxTextLength and null until assigned.
		/// </summary>
		private string _codLinguaMg52 = default(string);
		[global::System.Runtime.Serialization.DataMember]
		[MaxTextLength(4)]
		public string CodLinguaMg52
		{
			get { return this._codLinguaMg52; }
			set
			{
				// object.Equals treats two nulls as equal and compares strings by value, so
				// assigning the same text again raises no change events.
				if (!object.Equals(value, this._codLinguaMg52))
				{
					this.OnPropertyChanging(Informations.CodLinguaMg52);
					this._codLinguaMg52 = value;
					this.OnPropertyChanged(Informations.CodLinguaMg52);
				}
			}
		}
	
		private string _descr = default(string);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		[MaxTextLength(255)]
		public string Descr
		{
			get { return this._descr; }
			set
			{
				if (!object.Equals(value, this._descr))
				{
					this.OnPropertyChanging(Informations.Descr);
					this._descr = value;
					this.OnPropertyChanged(Informations.Descr);
				}
			}
		}
	
		/// <summary>
		/// Backing value, used only while no Parent is attached; once a parent exists the getter
		/// ignores it.
		/// </summary>
		private int _idvalattributoCo5d = default(int);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public int IdvalattributoCo5d
		{
			// With a parent attached, the value comes from the parent's "Idvalattributo" through
			// GetPropertyValue and is unboxed to int, which throws if that value is not a boxed
			// int.
			get { return Parent != null ? (int)Parent.GetPropertyValue("Idvalattributo") : this._idvalattributoCo5d; }
			set
			{
				// Change events fire only for a real change on a detached entity. With a parent
				// attached, the else branch still stores the value, but silently, and reads keep
				// returning the parent's value.
				if (!object.Equals(value, this._idvalattributoCo5d) && Parent == null)
				{
					this.OnPropertyChanging(Informations.IdvalattributoCo5d);
					this._idvalattributoCo5d = value;
					this.OnPropertyChanged(Informations.IdvalattributoCo5d);
				}
				else
				{
					this._idvalattributoCo5d = value;
				}
			}
		}
	
		private int _idvalattrlng = default(int);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public int Idvalattrlng
		{
			get { return this._idvalattrlng; }
			set
			{
				if (!object.Equals(value, this._idvalattrlng))
				{
					this.OnPropertyChanging(Informations.Idvalattrlng);
					this._idvalattrlng = value;
					this.OnPropertyChanged(Informations.Idvalattrlng);
				}
			}
		}
	
		/// <summary>
		/// Typed view of the key held by the base entity; the cast expects that key to have been
		/// built by CreateKey below.
		/// </summary>
		public SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO.AttributiEstesiRangeLinguaCOKey CurrentKey
		{
			[global::System.Diagnostics.DebuggerStepThrough]
			get { return (SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO.AttributiEstesiRangeLinguaCOKey)((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)this).CurrentKey; }
		}

		#region Relations
		
		#region Parent
	
		/// <summary>
		/// Kept in the base entity's ParentEntity; reading it yields null when that entity is not
		/// an AttributiEstesiRangeCO.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember]
		public SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeCO Parent
		{
			[global::System.Diagnostics.DebuggerStepThrough]
			get { return ((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity as SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeCO; }
			internal set
			{
				// Assigning the same parent again does nothing: no events fire and the id is not
				// copied again.
				if (!object.Equals(value, ((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity))
				{
					this.OnPropertyChanging(Informations.Parent);
					((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity = value;
					// Copies the parent's id into IdvalattributoCo5d. ParentEntity is already set
					// at this point, so that setter takes its silent branch and only the Parent
					// change is announced. Assigning null skips the copy, and the getter then
					// falls back to the last value stored in the field.
					if (value != null)
					{
						this.IdvalattributoCo5d = (int)Parent.GetPropertyValue("Idvalattributo");
					}
					this.OnPropertyChanged(Informations.Parent);
				}
			}
		}
		#endregion
		#endregion
		
		#region Object members
		
		#region Equals

		public override bool Equals(object obj)
		{
			// base.Equals decides first, and the cast below assumes that only objects of this
			// entity type get past it.
			if (!base.Equals(obj)) return false;

			var entity = (AttributiEstesiRangeLinguaCO)obj;
			// Entities with Idvalattrlng 7 and 7 go on to the further checks even if their Descr
			// or CodLinguaMg52 differ; 7 and 8 are unequal at once.
			if (!object.Equals(this.Idvalattrlng, entity.Idvalattrlng)) return false;
			if (!base.CustomEqualityEvaluationForAddedItems(entity)) return false;
				
			// Another part of this partial class may implement ICanExtendEntityEquals to add
			// comparisons; without it, equality ends with the checks above.
			var customLogic = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO>;
			if (customLogic == null) return true;

			return customLogic.ExtendEquals(entity);
		}

		#endregion
		#region GetHashCode

		public override int GetHashCode()
		{
			// int.GetHashCode returns the value itself, so Idvalattrlng 7 hashes to 7; any
			// extension hash is XORed in so that the extended equality also shapes the hash.
			int baseHashCode = this.Idvalattrlng.GetHashCode();
			var customLogic = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO>;
			if (customLogic == null) return baseHashCode;

			return baseHashCode ^ customLogic.ExtendGetHashCode();
		}

		#endregion
		#region ==
		
		public static bool operator ==(SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO obj, SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO other)
		{
		    // Two null references compare equal, null against an instance compares unequal, and
		    // otherwise the virtual Equals decides.
		    return ReferenceEquals(obj, null) ? ReferenceEquals(other, null) : obj.Equals(other);
		}
		

		#endregion
		#region !=

		public static bool operator !=(SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO obj, SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO other)
		{
		    return !(obj == other);
		}

		#endregion
		
		#endregion
		
		#region IEntityKey Members

		[global::System.Diagnostics.DebuggerStepThrough]
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
			// Key with no entity attached, so its Idvalattrlng lives only in the key's own field.
			return new AttributiEstesiRangeLinguaCOKey();
		}

		[global::System.Diagnostics.DebuggerStepThrough]
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			// Key bound to the given entity, which must be of this entity type or the cast throws.
			return new AttributiEstesiRangeLinguaCOKey((AttributiEstesiRangeLinguaCO)currentEntity);
		}

		#endregion

	}
	#endregion
	#region Key
	partial class AttributiEstesiRangeLinguaCO
	{
		[global::System.Runtime.Serialization.DataContract(IsReference = true)]
		public partial class AttributiEstesiRangeLinguaCOKey : global::SolraDex.AlyCE.DomainModel.BaseKey
		{
			public AttributiEstesiRangeLinguaCOKey()
			{
			}

			public AttributiEstesiRangeLinguaCOKey(SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO currentEntity)
			: base(currentEntity)
			{
			}

			/// <summary>
			/// Read only while the key has no EntityOwner.
			/// </summary>
			private int _idvalattrlng = default(int);
			[global::System.Runtime.Serialization.DataMember]
			public int Idvalattrlng
			{
				get
				{
					if (this.EntityOwner != null)
					{
						return ((SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO)EntityOwner).Idvalattrlng;
					}
					return this._idvalattrlng;
				}
				set
				{
					// The local field is written even when an owner exists, so it holds the last
					// assigned value whenever EntityOwner is null.
					this._idvalattrlng = value;
					if (this.EntityOwner != null)
					{
						((SolraDex.Alyante.CO_Extendibility.AttributiEstesiRangeLinguaCO)EntityOwner).Idvalattrlng = value;
					}
				}
			}
		}
	}
	#endregion
	#region Informations
	partial class AttributiEstesiRangeLinguaCO 
	{
		/// <summary>
		/// Table and column names in the database for each property.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "CO5E_VALATTRIBUTILNG";
			public const string CodLinguaMg52 = "CO5E_CODLINGUA_MG52";
			public const string Descr = "CO5E_DESCR";
			public const string IdvalattributoCo5d = "CO5E_IDVALATTRIBUTO_CO5D";
			public const string Idvalattrlng = "CO5E_IDVALATTRLNG";
		}
	    
		/// <summary>
		/// Property names passed to OnPropertyChanging and OnPropertyChanged. Renaming a property
		/// without updating its constant makes its notifications carry the old name.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "AttributiEstesiRangeLinguaCO";
			public const string EntitySetName = "AttributiEstesiRangeLinguaCOSet";
			public const string CodLinguaMg52 = "CodLinguaMg52";
			public const string Descr = "Descr";
			public const string IdvalattributoCo5d = "IdvalattributoCo5d";
			public const string Idvalattrlng = "Idvalattrlng";
			public const string Parent = "Parent";
		}
	}
	#endregion
	#endregion
}
