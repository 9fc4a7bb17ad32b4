/*
 * Models one numbering record, identified by year, DittaCg18, SezCg68 and Tipodocint, that stores
 * the last document date and number, and maps it to table CG70_NUMERDOC. Each property setter
 * raises change notifications only when the value actually differs. The nested key class reads and
 * writes through to its owning entity while attached, and holds the values itself otherwise.
 * Equality and hashing use only the four key properties, plus optional hooks that an implementing
 * subclass can add.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.CO_TabelleModulo
{
#region NumerazioneCO

	[DataContract(IsReference = true), MetadataType(typeof(NumerazioneCO_Validations))]
	public class NumerazioneCO : BaseEntity, IEntityWithTypedKey<NumerazioneCO.NumerazioneCOKey>
	{
		/// <summary>
		/// Registers NumerazioneCO_Validations as associated metadata, so TypeDescriptor-based
		/// consumers also see the validation attributes declared there. This runs once, before the
		/// type is first used.
		/// </summary>
		static NumerazioneCO()
		{
			// Validations for explicit properties

			TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(NumerazioneCO), typeof(NumerazioneCO_Validations)), typeof(NumerazioneCO));
		}

		#region Attribute properties

		/// <summary>
		/// Anno
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(4, 0)]
		public decimal Anno
		{
			get { return _anno; }
			set
			{
				// Skips notification when the value is unchanged. Decimal equality ignores scale,
				// so setting 2024.0 over 2024 raises no events.
				if(!Object.Equals(value, _anno))
				{
					// Changing fires before the assignment so listeners still read the old value,
					// and Changed fires after it.
					OnPropertyChanging("Anno");
					_anno = value;
					OnPropertyChanged("Anno");
				}
			}
		}
		private decimal _anno;

		/// <summary>
		/// Ditta
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		public decimal DittaCg18
		{
			get { return _dittaCg18; }
			set
			{
				if(!Object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}
		private decimal _dittaCg18;

		/// <summary>
		/// Sezionale primanota
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(2)]
		public string SezCg68
		{
			get { return _sezCg68; }
			set
			{
				// Object.Equals tolerates null on either side, so setting null over null raises
				// nothing.
				if(!Object.Equals(value, _sezCg68))
				{
					OnPropertyChanging("SezCg68");
					_sezCg68 = value;
					OnPropertyChanged("SezCg68");
				}
			}
		}
		private string _sezCg68;

		/// <summary>
		/// Tipo documento interno
		/// </summary>
		[DataMember]
		[RangeOfValues(RangeName = "TipoNumerazioneCO")]
		[Mandatory]
		[WellFormedNumber(3, 0)]
		public decimal Tipodocint
		{
			get { return _tipodocint; }
			set
			{
				if(!Object.Equals(value, _tipodocint))
				{
					OnPropertyChanging("Tipodocint");
					_tipodocint = value;
					OnPropertyChanged("Tipodocint");
				}
			}
		}
		private decimal _tipodocint;

		/// <summary>
		/// Data ultimo documento
		/// </summary>
		[DataMember]
		public System.Nullable<DateTime> Ultdatadoc
		{
			get { return _ultdatadoc; }
			set
			{
				// Nullable comparison means clearing an already empty date raises no events.
				if(!Object.Equals(value, _ultdatadoc))
				{
					OnPropertyChanging("Ultdatadoc");
					_ultdatadoc = value;
					OnPropertyChanged("Ultdatadoc");
				}
			}
		}
		private System.Nullable<DateTime> _ultdatadoc;

		/// <summary>
		/// Numero ultimo documento
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(7, 0)]
		public decimal Ultnumdoc
		{
			get { return _ultnumdoc; }
			set
			{
				if(!Object.Equals(value, _ultnumdoc))
				{
					OnPropertyChanging("Ultnumdoc");
					_ultnumdoc = value;
					OnPropertyChanged("Ultnumdoc");
				}
			}
		}
		private decimal _ultnumdoc;
		#endregion

		public NumerazioneCO.NumerazioneCOKey CurrentKey
		{
			// Exposes the base key through an explicit cast, which throws if the stored key is of
			// another type.
			get { return (NumerazioneCOKey)((IEntityWithKey)this).CurrentKey; }
		}
		#region Equality

		public override bool Equals(object obj)
		{
			// The cast below is reached only after base.Equals accepts obj. A non-NumerazioneCO
			// object reaching it would throw InvalidCastException.
			if(!base.Equals(obj))
				return false;

			var other = (NumerazioneCO)obj;
			// Only the four key properties are compared, so records differing just in Ultdatadoc
			// or Ultnumdoc still pass this step.
			if(!Object.Equals(Anno, other.Anno) || !Object.Equals(DittaCg18, other.DittaCg18) || !Object.Equals(SezCg68, other.SezCg68) ||
				!Object.Equals(Tipodocint, other.Tipodocint))
					return false;

			if(!CustomEqualityEvaluationForAddedItems(other))
				return false;

			// A subclass implementing ICanExtendEntityEquals can add its own comparison. Without
			// it, matching keys are enough.
			var customEquality = this as ICanExtendEntityEquals<NumerazioneCO>;
			if(customEquality == null)
				return true;

			return customEquality.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// XORs the same four key hashes that Equals compares, and a null SezCg68 contributes
			// 0. Changing any key property while the entity sits in a hashed collection changes
			// its hash.
			var hashCode = Anno.GetHashCode() ^ DittaCg18.GetHashCode() ^ (SezCg68?.GetHashCode() ?? 0) ^ Tipodocint.GetHashCode();

			var customEquality = this as ICanExtendEntityEquals<NumerazioneCO>;
			if(customEquality == null)
				return hashCode;

			// The extension hash is mixed in only when the extended Equals is active, which keeps
			// equal objects hashing alike.
			return hashCode ^ customEquality.ExtendGetHashCode();
		}

		public static bool operator ==(NumerazioneCO obj, NumerazioneCO other)
		{
			// The casts to object avoid recursing into this operator. Two nulls are equal, and
			// null against non-null is not.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(NumerazioneCO obj, NumerazioneCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region Keys

		public override IEntityKey CreateKey()
		{
			return new NumerazioneCO.NumerazioneCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Binds the new key to the given entity, so its properties follow that entity's
			// values.
			return new NumerazioneCO.NumerazioneCOKey((NumerazioneCO)currentEntity);
		}

		[DataContract(IsReference = true)]
		public class NumerazioneCOKey : BaseKey
		{
			public NumerazioneCOKey() { }

			public NumerazioneCOKey(NumerazioneCO currentEntity)
				: base(currentEntity) { }

			#region Properties

			[DataMember]
			public decimal Anno
			{
				// While attached, the key reflects the owner's current value. Detached, it returns
				// its own stored copy.
				get { return (this.EntityOwner != null ? ((NumerazioneCO)this.EntityOwner).Anno : this._anno); }
				set
				{
					// The local copy is always updated, then pushed to the owner, which raises the
					// owner's change notifications.
					this._anno = value;
					if(this.EntityOwner != null)
					{
						((NumerazioneCO)this.EntityOwner).Anno = value;
					}
				}
			}
			private decimal _anno;

			[DataMember]
			public decimal DittaCg18
			{
				get { return (this.EntityOwner != null ? ((NumerazioneCO)this.EntityOwner).DittaCg18 : this._dittaCg18); }
				set
				{
					this._dittaCg18 = value;
					if(this.EntityOwner != null)
					{
						((NumerazioneCO)this.EntityOwner).DittaCg18 = value;
					}
				}
			}
			private decimal _dittaCg18;

			[DataMember]
			public string SezCg68
			{
				get { return (this.EntityOwner != null ? ((NumerazioneCO)this.EntityOwner).SezCg68 : this._sezCg68); }
				set
				{
					this._sezCg68 = value;
					if(this.EntityOwner != null)
					{
						((NumerazioneCO)this.EntityOwner).SezCg68 = value;
					}
				}
			}
			private string _sezCg68;

			[DataMember]
			public decimal Tipodocint
			{
				get { return (this.EntityOwner != null ? ((NumerazioneCO)this.EntityOwner).Tipodocint : this._tipodocint); }
				set
				{
					this._tipodocint = value;
					if(this.EntityOwner != null)
					{
						((NumerazioneCO)this.EntityOwner).Tipodocint = value;
					}
				}
			}
			private decimal _tipodocint;
			#endregion
		}
		#endregion

		#region Metadata

		public static class DatabaseInformations
		{
			/// <summary>
			/// Physical table and column names, kept beside the logical names in Informations.
			/// </summary>
			public const string TableName = @"CG70_NUMERDOC";
			public const string Anno = @"CG70_ANNO";
			public const string DittaCg18 = @"CG70_DITTA_CG18";
			public const string SezCg68 = @"CG70_SEZ_CG68";
			public const string Tipodocint = @"CG70_TIPODOCINT";
			public const string Ultdatadoc = @"CG70_ULTDATADOC";
			public const string Ultnumdoc = @"CG70_ULTNUMDOC";
		}

		/// <summary>
		/// Metadati (tipo <see cref="NumerazioneCO"/>).
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Logical entity, set and property names, matching the property identifiers used in
			/// change notifications.
			/// </summary>
			public const string EntityName = @"NumerazioneCO";
			public const string EntitySetName = @"NumerazioneCOSet";
			/// <summary>Anno</summary>
			public const string Anno = @"Anno";
			/// <summary>Ditta</summary>
			public const string DittaCg18 = @"DittaCg18";
			/// <summary>Sezionale primanota</summary>
			public const string SezCg68 = @"SezCg68";
			/// <summary>Tipo documento interno</summary>
			public const string Tipodocint = @"Tipodocint";
			/// <summary>Data ultimo documento</summary>
			public const string Ultdatadoc = @"Ultdatadoc";
			/// <summary>Numero ultimo documento</summary>
			public const string Ultnumdoc = @"Ultnumdoc";
		}
		#endregion
	}
#endregion
}
