/*
 * Models one row of CG4E_CFCOINTESTATI as an entity whose key is the three values CliforCg44,
 * DittaCg18 and TipocfCg44 plus CliforcoCg44. While a ClienteFornitoreMG parent is attached, the
 * three parent-linked key values are read live from it; while detached, they come from private
 * fields. Setting Parent copies the parent's current values into those fields. The nested key
 * class mirrors the entity when it has an owner and otherwise keeps its own copy. Equality and
 * hashing use the four key values only, so Percentuale never affects them.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// <para>
	/// Cointestati delle anagrafiche clienti e fornitori
	/// </para>
	/// <para>
	/// Campo chiave di CG4E_CFCOINTESTATI: CG4E_CLIFOR_CG44
	/// </para>
	/// <para>
	/// Campo chiave di CG4E_CFCOINTESTATI: CG4E_DITTA_CG18
	/// </para>
	/// <para>
	/// Campo chiave di CG4E_CFCOINTESTATI: CG4E_TIPOCF_CG44
	/// </para>
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(CliForCointestatiMG_Validations))]
	public class CliForCointestatiMG : BaseEntity, IEntityWithTypedKey<CliForCointestatiMG.CliForCointestatiMGKey>
	{
		#region constructors

		/// <summary>
		/// Registers CliForCointestatiMG_Validations as a metadata provider, so code that reads
		/// attributes through TypeDescriptor also sees the attributes declared on the validations
		/// class.
		/// </summary>
		static CliForCointestatiMG()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForCointestatiMG), typeof(CliForCointestatiMG_Validations)),
				typeof(CliForCointestatiMG));
		}
		public CliForCointestatiMG()
		{
		}

		#endregion

		#region public properties

		[DataMember]
		[WellFormedNumber(8, 0)]
		[Mandatory]
		internal Decimal CliforCg44
		{
			// The "CliFor" value is unboxed with a (decimal) cast, so the parent must return a
			// boxed decimal; any other value makes the cast throw.
			get
			{
				if (Parent != null)
				{
					return (decimal)Parent.GetPropertyValue("CliFor");
				}
				else
					return _cliforCg44;
			}
			// Events and the key update happen only on a real change while detached. Because the
			// field is assigned before CurrentKey is written, a key setter that writes back to
			// this entity finds an equal value and takes the else branch, which stops the round
			// trip. While a parent is attached, the value is only stored silently; the getter
			// keeps returning the parent's value.
			private set
			{
				if (!object.Equals(value, _cliforCg44) && (Parent == null))
				{
					OnPropertyChanging(Informations.CliforCg44);
					_cliforCg44 = value;
					CurrentKey.CliforCg44 = (decimal)value;
					OnPropertyChanged(Informations.CliforCg44);
				}
				else
					_cliforCg44 = value;
			}
		}

		/// <summary>
		/// Unlike the other three key values, this one is never taken from the parent and has no
		/// key update here. The key reads it through its owner instead.
		/// </summary>
		[DataMember]
		[WellFormedNumber(8, 0)]
		[Mandatory]
		public Decimal CliforcoCg44
		{
			get { return _cliforcoCg44; }
			set
			{
				if (!object.Equals(value, _cliforcoCg44))
				{
					OnPropertyChanging(Informations.CliforcoCg44);
					_cliforcoCg44 = value;
					OnPropertyChanged(Informations.CliforcoCg44);
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		[Mandatory]
		internal Decimal DittaCg18
		{
			// Reads the parent's "DittaCg18" property. This has the same unboxing requirement as
			// CliforCg44.
			get
			{
				if (Parent != null)
				{
					return (decimal)Parent.GetPropertyValue("DittaCg18");
				}
				else
					return _dittaCg18;
			}
			private set
			{
				if (!object.Equals(value, _dittaCg18) && (Parent == null))
				{
					OnPropertyChanging(Informations.DittaCg18);
					_dittaCg18 = value;
					CurrentKey.DittaCg18 = (decimal)value;
					OnPropertyChanged(Informations.DittaCg18);
				}
				else
					_dittaCg18 = value;
			}
		}

		[DataMember]
		[WellFormedNumber(5, 2)]
		[Mandatory]
		public Decimal Percentuale
		{
			get { return _percentuale; }
			set
			{
				if (!object.Equals(value, _percentuale))
				{
					OnPropertyChanging(Informations.Percentuale);
					_percentuale = value;
					OnPropertyChanged(Informations.Percentuale);
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		internal Decimal TipocfCg44
		{
			get
			{
				if (Parent != null)
				{
					return (decimal)Parent.GetPropertyValue("TipoCf");
				}
				else
					return _tipocfCg44;
			}
			// Same silent-store rule as CliforCg44: Parent calls this after attaching, so that
			// path only snapshots the value.
			private set
			{
				if (!object.Equals(value, _tipocfCg44) && (Parent == null))
				{
					OnPropertyChanging(Informations.TipocfCg44);
					_tipocfCg44 = value;
					CurrentKey.TipocfCg44 = (decimal)value;
					OnPropertyChanged(Informations.TipocfCg44);
				}
				else
					_tipocfCg44 = value;
			}
		}

		/// <summary>
		/// The base key is cast to the nested key type, which CreateKey produces.
		/// </summary>
		public CliForCointestatiMGKey CurrentKey { get { return (CliForCointestatiMGKey)((IEntityWithKey)this).CurrentKey; } }

		[DataMember]
		public ClienteFornitoreMG Parent
		{
			get { return ((IEntity)this).ParentEntity as ClienteFornitoreMG; }
			// The new parent is stored first, so that the three key setters below see a non-null
			// Parent and only store the values. After a later detach, the getters fall back to
			// these stored copies.
			internal set
			{
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging(Informations.Parent);
					((IEntity)this).ParentEntity = value;
					if ((value) != null)
					{
						// Each key setter raises no change event here, so only the Parent change
						// is announced to listeners.
						CliforCg44 = (decimal)Parent.GetPropertyValue("CliFor");
						DittaCg18 = (decimal)Parent.GetPropertyValue("DittaCg18");
						TipocfCg44 = (decimal)Parent.GetPropertyValue("TipoCf");
					}
					OnPropertyChanged(Informations.Parent);
				}
			}
		}

		#endregion

		#region domain methods

		/// <summary>
		/// If base.Equals is true, the cast assumes obj is a CliForCointestatiMG. After the four
		/// key values, added-item rules and an optional ExtendEquals can still reject the match.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
				return false;
			CliForCointestatiMG realObj = (CliForCointestatiMG)obj;
			if (!object.Equals(CliforCg44, realObj.CliforCg44) || !object.Equals(CliforcoCg44, realObj.CliforcoCg44) || !object.Equals(DittaCg18, realObj.DittaCg18) || !object.Equals(TipocfCg44, realObj.TipocfCg44))
				return false;
			if (!CustomEqualityEvaluationForAddedItems(realObj))
				return false;
			var objExtended = this as ICanExtendEntityEquals<CliForCointestatiMG>;
			if (objExtended == null)
				return true;
			return objExtended.ExtendEquals(realObj);
		}

		public override int GetHashCode()
		{
			// The hash uses the same four fields as Equals, so equal entities hash equally. XOR
			// cancels matching hashes: if CliforCg44 and CliforcoCg44 are both 5, their hashes
			// cancel and leave only DittaCg18 ^ TipocfCg44.
			var hashCode = (CliforCg44.GetHashCode() ^ CliforcoCg44.GetHashCode() ^ DittaCg18.GetHashCode() ^ TipocfCg44.GetHashCode());
            var objExtended = this as ICanExtendEntityEquals<CliForCointestatiMG>;
            if (objExtended == null)
				return hashCode;
			return hashCode ^ objExtended.ExtendGetHashCode();
		}

		public static bool operator ==(CliForCointestatiMG obj, CliForCointestatiMG other)
		{
			// Two null references compare equal. A null on the left only returns true when the
			// right side is also null, and Equals is never called on a null left side.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(CliForCointestatiMG obj, CliForCointestatiMG other)
		{
			return !(obj == other);
		}

		public override IEntityKey CreateKey()
		{
			return new CliForCointestatiMGKey();
		}

		/// <summary>
		/// The cast requires currentEntity to be a CliForCointestatiMG, otherwise it throws
		/// InvalidCastException.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new CliForCointestatiMGKey((CliForCointestatiMG)currentEntity);
		}

		#endregion

		#region key definition

		[DataContract(IsReference = true)]
		public class CliForCointestatiMGKey : BaseKey
		{
			#region constructors

			public CliForCointestatiMGKey()
			{
			}

			public CliForCointestatiMGKey(CliForCointestatiMG currentEntity)
				: base(currentEntity)
			{
			}

			#endregion

			#region public properties

			[DataMember]
			public Decimal CliforCg44
			{
				get
				{
					// With an owner, the key has no state of its own; it reports the entity's
					// value, which may itself come from the parent.
					if (EntityOwner != null)
					{
						return ((CliForCointestatiMG)EntityOwner).CliforCg44;
					}
					else
						return _cliforCg44;
				}
				set
				{
					// The local copy is always updated first, so a key that later loses its owner
					// still holds the last value written.
					_cliforCg44 = value;
					if (EntityOwner != null)
					{
						((CliForCointestatiMG)EntityOwner).CliforCg44 = value;
					}
				}
			}

			[DataMember]
			public Decimal CliforcoCg44
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((CliForCointestatiMG)EntityOwner).CliforcoCg44;
					}
					else
						return _cliforcoCg44;
				}
				set
				{
					_cliforcoCg44 = value;
					if (EntityOwner != null)
					{
						((CliForCointestatiMG)EntityOwner).CliforcoCg44 = value;
					}
				}
			}

			[DataMember]
			public Decimal DittaCg18
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((CliForCointestatiMG)EntityOwner).DittaCg18;
					}
					else
						return _dittaCg18;
				}
				set
				{
					_dittaCg18 = value;
					if (EntityOwner != null)
					{
						((CliForCointestatiMG)EntityOwner).DittaCg18 = value;
					}
				}
			}

			[DataMember]
			public Decimal TipocfCg44
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((CliForCointestatiMG)EntityOwner).TipocfCg44;
					}
					else
						return _tipocfCg44;
				}
				set
				{
					_tipocfCg44 = value;
					if (EntityOwner != null)
					{
						((CliForCointestatiMG)EntityOwner).TipocfCg44 = value;
					}
				}
			}

			#endregion

			#region private fields

			private Decimal _cliforCg44;
			private Decimal _cliforcoCg44;
			private Decimal _dittaCg18;
			private Decimal _tipocfCg44;

			#endregion
		}

		#endregion

		#region private fields

		private Decimal _cliforCg44;
		private Decimal _cliforcoCg44;
		private Decimal _dittaCg18;
		private Decimal _percentuale;
		private Decimal _tipocfCg44;

		#endregion

		#region public static consts

		/// <summary>
		/// Column names in the database table, keyed by property.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "CG4E_CFCOINTESTATI";
			public const string CliforCg44 = "CG4E_CLIFOR_CG44";
			public const string CliforcoCg44 = "CG4E_CLIFORCO_CG44";
			public const string DittaCg18 = "CG4E_DITTA_CG18";
			public const string Percentuale = "CG4E_PERCENTUALE";
			public const string TipocfCg44 = "CG4E_TIPOCF_CG44";
		}

		/// <summary>
		/// Property names passed to the change events; Parent has no database column.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "CliForCointestatiMG";
			public const string EntitySetName = "CliForCointestatiMGSet";
			public const string CliforCg44 = "CliforCg44";
			public const string CliforcoCg44 = "CliforcoCg44";
			public const string DittaCg18 = "DittaCg18";
			public const string Percentuale = "Percentuale";
			public const string TipocfCg44 = "TipocfCg44";
			public const string Parent = "Parent";
		}

		#endregion
	}
}
