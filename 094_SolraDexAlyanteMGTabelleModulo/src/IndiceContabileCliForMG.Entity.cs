using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	///<summary>Description of IndiceContabileCliForMG</summary>
	///<remarks>This class represents an entity or a collection of entities that can be handled through a canonical repository interface or a canonical unit of work.</remarks>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(IndiceContabileCliForMG_Validations))]
	public class IndiceContabileCliForMG: BaseEntity, IEntityWithTypedKey<IndiceContabileCliForMG.IndiceContabileCliForMGKey>
	{
		#region Entity data
		string _codCat;
		string _descr;
		decimal _dittaCg18;
		decimal _tipocfCg44;
		#endregion

		#region Constructors
		static IndiceContabileCliForMG()
		{
			// Registers the buddy validation class with TypeDescriptor, so code reading attributes
			// through TypeDescriptor also sees the rules declared on
			// IndiceContabileCliForMG_Validations. It runs once per type, before first use.
			TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(IndiceContabileCliForMG), typeof(IndiceContabileCliForMG_Validations)), typeof(IndiceContabileCliForMG));
		}

		///<summary>Public constructor</summary>
		public IndiceContabileCliForMG() { }
		#endregion

		#region Public properties
		///<summary>Description of CodCat</summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(4)]
		public  string CodCat
		{
			get
			{
				return _codCat;
			}
			set
			{
				// Decimal equality ignores scale, so setting 5m and then 5.00m raises no
				// notification and keeps the stored 5. The value is only stored when it differs,
				// and Changing is always raised before the store and Changed after it.
				if (!object.Equals(value, _codCat)) {
					OnPropertyChanging(Informations.CodCat);
					_codCat = value;
					OnPropertyChanged(Informations.CodCat);
				}
			}
		}

		///<summary>Description of Descr</summary>
		[DataMember]
		[MaxTextLength(50)]
		public  string Descr
		{
			get
			{
				return _descr;
			}
			set
			{
				if (!object.Equals(value, _descr)) {
					OnPropertyChanging(Informations.Descr);
					_descr = value;
					OnPropertyChanged(Informations.Descr);
				}
			}
		}

		///<summary>Description of DittaCg18</summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		public  decimal DittaCg18
		{
			get
			{
				return _dittaCg18;
			}
			set
			{
				if (!object.Equals(value, _dittaCg18)) {
					OnPropertyChanging(Informations.DittaCg18);
					_dittaCg18 = value;
					OnPropertyChanged(Informations.DittaCg18);
				}
			}
		}

		///<summary>Description of TipocfCg44</summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public  decimal TipocfCg44
		{
			get
			{
				return _tipocfCg44;
			}
			set
			{
				if (!object.Equals(value, _tipocfCg44)) {
					OnPropertyChanging(Informations.TipocfCg44);
					_tipocfCg44 = value;
					OnPropertyChanged(Informations.TipocfCg44);
				}
			}
		}
		#endregion

		#region IEntityWithKey Members
		/// <summary>
		/// Hides the base member with the typed key. It throws InvalidCastException if the
		/// underlying key was created as another type.
		/// </summary>
		public new IndiceContabileCliForMGKey CurrentKey { get { return (IndiceContabileCliForMGKey)((IEntityWithKey)this).CurrentKey; } }
		#endregion

		#region Equals and GetHashCode
		///<summary>Compares current instance to another SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG</summary>
		///<param name="obj">Another SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG</param>
		public override bool Equals(object obj)
		{
			// The cast below relies on base.Equals rejecting null and objects of other types.
			// Otherwise it throws InvalidCastException.
			if (!base.Equals(obj)) return false;
			
			var other = (IndiceContabileCliForMG)obj;
			// Compare primary key and strong associations properties
			if (!object.Equals(this.CodCat, other.CodCat)) return false;
			// Only the key fields are compared, so two records differing only in Descr are equal.
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.TipocfCg44, other.TipocfCg44)) return false;

			// Compare equality of newly added properties, if any
			if (!CustomEqualityEvaluationForAddedItems(other))
				return false;

			// Compare custom extended informations if has this interface
			var extendableThis = (this as ICanExtendEntityEquals<IndiceContabileCliForMG>);
			if (extendableThis == null) return true;

			return extendableThis.ExtendEquals(other);
		}

		///<summary>Return the hashcode derived by the primary key of the entity</summary>
		public override int GetHashCode()
		{
			// Must use exactly the fields compared in Equals. A null CodCat contributes 0. The
			// hash changes when a key part changes, so a record must not be re-keyed while it sits
			// in a hash-based collection.
			int hashcode = (this.CodCat == null ? 0 : this.CodCat.GetHashCode())
				 ^ this.DittaCg18.GetHashCode()
				 ^ this.TipocfCg44.GetHashCode();

			// Calculate hascode of extended properties, if any
			var extendableThis = (this as ICanExtendEntityEquals<IndiceContabileCliForMG>);
			if (extendableThis == null) return hashcode;

			// ExtendGetHashCode must agree with ExtendEquals, or equal records could hash
			// differently.
			return hashcode ^ extendableThis.ExtendGetHashCode();
		}
		
		///<summary>Compare two instances of SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG</summary>
		public static bool operator == (IndiceContabileCliForMG obj, IndiceContabileCliForMG other)
		{
			// The cast to object avoids calling this operator recursively. Two nulls are equal,
			// and one null is never equal to an instance.
			if ((object)obj == null)
				return (object)other == null;

			return obj.Equals(other);
		}

		///<summary>Compare two instances of SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG</summary>
		public static bool operator != (IndiceContabileCliForMG obj, IndiceContabileCliForMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region Key definition
		///<summary>SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG primary key</summary>
		public override IEntityKey CreateKey()
		{
			return new IndiceContabileCliForMGKey();
		}

		///<summary>SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG primary key</summary>
		///<param name="currentEntity">Current entity</param>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The key is bound to the given entity, whose values it then reads and writes.
			return new IndiceContabileCliForMGKey((IndiceContabileCliForMG)currentEntity);
		}

		///<summary>SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG primary key</summary>
		[DataContract(IsReference = true)]
		public class IndiceContabileCliForMGKey: BaseKey
		{
			#region Key data
			string _codCat;
			decimal _dittaCg18;
			decimal _tipocfCg44;
			#endregion

			#region Constructors
			///<summary>Create a new instance of IndiceContabileCliForMGKey</summary>
			public IndiceContabileCliForMGKey() { }

			///<summary>Create a new instance of IndiceContabileCliForMGKey</summary>
			///<param name="currentEntity">Current entity</param>
			public IndiceContabileCliForMGKey(IndiceContabileCliForMG currentEntity)
			: base(currentEntity)
			{ }
			#endregion
	
			#region Key properties
			///<summary>Primary key part of SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG</summary>
			[DataMember]
			public  string CodCat
			{
				get
				{
					// While attached, the entity is the only source of the value. The private
					// field is used only when there is no owner.
					if (EntityOwner != null) {
						return ((IndiceContabileCliForMG)EntityOwner).CodCat;
					}
			
					return _codCat;
				}
				set
				{
					// Writes both copies, so the field still holds this value after detaching.
					// Changes made directly on the entity are never copied into the field.
					_codCat = value;
					if (EntityOwner != null) {
						((IndiceContabileCliForMG)EntityOwner).CodCat = value; }
				}
			}

			///<summary>Primary key part of SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG</summary>
			[DataMember]
			public  decimal DittaCg18
			{
				get
				{
					if (EntityOwner != null) {
						return ((IndiceContabileCliForMG)EntityOwner).DittaCg18;
					}
			
					return _dittaCg18;
				}
				set
				{
					_dittaCg18 = value;
					if (EntityOwner != null) {
						((IndiceContabileCliForMG)EntityOwner).DittaCg18 = value; }
				}
			}

			///<summary>Primary key part of SolraDex.Alyante.MG_TabelleModulo.IndiceContabileCliForMG</summary>
			[DataMember]
			public  decimal TipocfCg44
			{
				get
				{
					if (EntityOwner != null) {
						return ((IndiceContabileCliForMG)EntityOwner).TipocfCg44;
					}
			
					return _tipocfCg44;
				}
				set
				{
					_tipocfCg44 = value;
					if (EntityOwner != null) {
						((IndiceContabileCliForMG)EntityOwner).TipocfCg44 = value; }
				}
			}
			#endregion
		}
		#endregion

		#region Database informations
		///<summary>Database informations</summary>
		public static class DatabaseInformations
		{
			///<summary>Table name</summary>
			public const string TableName = "MGA3_CATCPARCF";

			///<summary>Table field MGA3_CODCAT</summary>
			public const string CodCat = "MGA3_CODCAT";
			///<summary>Table field MGA3_DESCR</summary>
			public const string Descr = "MGA3_DESCR";
			///<summary>Table field MGA3_DITTA_CG18</summary>
			public const string DittaCg18 = "MGA3_DITTA_CG18";
			///<summary>Table field MGA3_TIPOCF_CG44</summary>
			public const string TipocfCg44 = "MGA3_TIPOCF_CG44";
		}
		#endregion

		#region Informations
		///<summary>Informations</summary>
		public static class Informations
		{
			///<summary>Entity Name</summary>
			public const string EntityName = "IndiceContabileCliForMG";
			///<summary>Entity Set Name</summary>
			public const string EntitySetName = "IndiceContabileCliForMGSet";

			///<summary>Entity field CodCat</summary>
			public const string CodCat = "CodCat";
			///<summary>Entity field Descr</summary>
			public const string Descr = "Descr";
			///<summary>Entity field DittaCg18</summary>
			public const string DittaCg18 = "DittaCg18";
			///<summary>Entity field TipocfCg44</summary>
			public const string TipocfCg44 = "TipocfCg44";
		}
		#endregion
	}
}
