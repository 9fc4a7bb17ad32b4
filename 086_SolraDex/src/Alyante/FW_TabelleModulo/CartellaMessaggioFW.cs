using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.FW_TabelleModulo
{

	#region Entity


	/// <summary>
	/// FW_Cartelle messaggi
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(CartellaMessaggioFW_Validations))]
	public class CartellaMessaggioFW : BaseEntity, IEntityWithTypedKey<CartellaMessaggioFW.CartellaMessaggioFWKey>
	{
		/// <summary>
		/// Runs once per type and registers CartellaMessaggioFW_Validations as a metadata source,
		/// so attribute-based validation sees its rules on this class.
		/// </summary>
		static CartellaMessaggioFW()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CartellaMessaggioFW), typeof(CartellaMessaggioFW_Validations)), typeof(CartellaMessaggioFW));
		}
		public CartellaMessaggioFW() {}
		private string _descrizione;
		private string _gruppoFw06;
		private int _idcartella;
		private int? _idFw07;
		private byte? _indTipo;
		private byte? _ordine;
		private string _utenteFw07;
		#region Entity properties
		[MaxTextLength(100)]
		[Mandatory]
		[DataMember]
		public string Descrizione
		{
			get
			{
				return _descrizione;
			}
			set
			{
				// Assigning the current value raises no events, and Object.Equals handles nulls,
				// so setting null over null is silent.
				if (!Object.Equals(value, _descrizione))
				{
					// Changing fires before the write and Changed after it, so handlers see the
					// old value and then the new one.
					OnPropertyChanging("Descrizione");
					_descrizione = value;
					OnPropertyChanged("Descrizione");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public string GruppoFw06
		{
			get
			{
				return _gruppoFw06;
			}
			set
			{
				if (!Object.Equals(value, _gruppoFw06))
				{
					OnPropertyChanging("GruppoFw06");
					_gruppoFw06 = value;
					OnPropertyChanged("GruppoFw06");
				}
			}
		}

		[WellFormedNumber(10, 0)]
		[Mandatory]
		[DataMember]
		public int Idcartella
		{
			get
			{
				return _idcartella;
			}
			set
			{
				if (!Object.Equals(value, _idcartella))
				{
					OnPropertyChanging("Idcartella");
					_idcartella = value;
					OnPropertyChanged("Idcartella");
				}
			}
		}

		[WellFormedNumber(10, 0)]
		[DataMember]
		public int? IdFw07
		{
			get
			{
				return _idFw07;
			}
			set
			{
				// A boxed int? without a value is null, so null to null compares equal, and a
				// change between null and a number is reported.
				if (!Object.Equals(value, _idFw07))
				{
					OnPropertyChanging("IdFw07");
					_idFw07 = value;
					OnPropertyChanged("IdFw07");
				}
			}
		}

		[DataMember]
		public byte? IndTipo
		{
			get
			{
				return _indTipo;
			}
			set
			{
				if (!Object.Equals(value, _indTipo))
				{
					OnPropertyChanging("IndTipo");
					_indTipo = value;
					OnPropertyChanged("IndTipo");
				}
			}
		}

		[DataMember]
		public byte? Ordine
		{
			get
			{
				return _ordine;
			}
			set
			{
				if (!Object.Equals(value, _ordine))
				{
					OnPropertyChanging("Ordine");
					_ordine = value;
					OnPropertyChanged("Ordine");
				}
			}
		}

		[MaxTextLength(50)]
		[DataMember]
		public string UtenteFw07
		{
			get
			{
				return _utenteFw07;
			}
			set
			{
				if (!Object.Equals(value, _utenteFw07))
				{
					OnPropertyChanging("UtenteFw07");
					_utenteFw07 = value;
					OnPropertyChanged("UtenteFw07");
				}
			}
		}
		#endregion Entity properties
		/// <summary>
		/// Chiave corrente
		/// </summary>
		public new CartellaMessaggioFWKey CurrentKey
		{
			// The cast throws InvalidCastException if the base key is not a
			// CartellaMessaggioFWKey.
			get { return (CartellaMessaggioFWKey)((IEntityWithKey)this).CurrentKey; }
		}
		#region Equality members

		/// <summary>
		/// Compare two <see cref="CartellaMessaggioFW" /> entities.
		/// </summary>
		/// <param name="obj">Object to be compared with current instance</param>
		/// <returns>True if obj is the same instance or have the same keys</returns>
		public override bool Equals(object obj)
		{
			// Anything base.Equals rejects is unequal. The cast throws InvalidCastException if
			// base.Equals lets another type through.
			if (!base.Equals(obj))
				return false;
			var other = (CartellaMessaggioFW)obj;
			// Identity is Idcartella alone. Folders with the same Idcartella but a different
			// Descrizione or owner fields compare equal unless an extension adds checks.
			if (!Object.Equals(Idcartella, other.Idcartella))
				return false;

			if (!this.CustomEqualityEvaluationForAddedItems(other))
				return false;

			var canExtendEquals = this as ICanExtendEntityEquals<CartellaMessaggioFW>;
			return canExtendEquals == null || canExtendEquals.ExtendEquals(other);
		}

		/// <summary>
		/// Gets the hashcode of the current instance.
		/// </summary>
		/// <returns>Hashcode</returns>
		public override int GetHashCode()
		{
			// The hash depends on Idcartella, so changing it while the folder sits in a hash set
			// or as a dictionary key makes it unfindable. The extended hash is XORed in to match
			// ExtendEquals.
			var result = Idcartella.GetHashCode();

			var canExtendEquals = this as ICanExtendEntityEquals<CartellaMessaggioFW>;
			return canExtendEquals == null ? result : result ^ canExtendEquals.ExtendGetHashCode();
		}
		/// <summary>
		/// Compare the entity leaving null on the build-in comparison.
		/// </summary>
		/// <param name="obj">Object to compare</param>
		/// <param name="other">Other object to compare</param>
		/// <returns>True if are equal, otherwise false</returns>
		public static bool operator ==(CartellaMessaggioFW obj, CartellaMessaggioFW other)
		{
			// ReferenceEquals keeps null handling out of Equals and avoids calling this operator
			// recursively; null == null is true.
			return ReferenceEquals(obj, null) ? ReferenceEquals(other, null) : obj.Equals(other);
		}
		/// <summary>
		/// Compare the entity leaving null on the build-in comparison.
		/// </summary>
		/// <param name="obj">Object to compare</param>
		/// <param name="other">Other object to compare</param>
		/// <returns>True if are different, otherwise false</returns>
		public static bool operator !=(CartellaMessaggioFW obj, CartellaMessaggioFW other)
		{
			return !(obj == other);
		}
		#endregion Equality members
		#region Factory methods
		/// <summary>
		/// Create a new empty key.
		/// </summary>
		/// <returns>Empty key.</returns>
		public override IEntityKey CreateKey()
		{
			return new CartellaMessaggioFWKey();
		}
		/// <summary>
		/// Create a key from an existing entity.
		/// </summary>
		/// <param name="currentEntity">Entity</param>
		/// <returns>Key that identify the <paramref name="currentEntity" />.</returns>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The cast throws InvalidCastException if another entity type is passed.
			return new CartellaMessaggioFWKey((CartellaMessaggioFW)currentEntity);
		}

		#endregion
		#region KeyClass
		/// <summary>
		/// Key inner class.
		/// </summary>
		[DataContract(IsReference = true)]
		public class CartellaMessaggioFWKey : BaseKey
		{
			#region Constructors

			/// <summary>
			/// Initialize a new instance of the <see cref="CartellaMessaggioFWKey" /> class.
			/// </summary>
			public CartellaMessaggioFWKey()
			{
			}

			/// <summary>
			/// Initialize a new instance of the <see cref="CartellaMessaggioFWKey" /> class.
			/// </summary>
			/// <param name="currentEntity">Link to the owner</param>
			public CartellaMessaggioFWKey(CartellaMessaggioFW currentEntity)
				: base(currentEntity)
			{
			}
			#endregion Constructors
			private int _idcartella;

			[DataMember]
			public int Idcartella
			{
				get
				{
					// Keys with an owner read the entity's current Idcartella. Keys without one,
					// as after CreateKey(), fall back to their own field.
					return EntityOwner != null ? ((CartellaMessaggioFW)EntityOwner).Idcartella : _idcartella;
				}
				set
				{
					// Both are written so the key keeps the value without an owner. Through an
					// owner, the entity raises its change events.
					_idcartella = value;
					if (EntityOwner != null)
						((CartellaMessaggioFW)EntityOwner).Idcartella = value;
				}
			}
		}
		#endregion KeyClass
		#region Informations
		/// <summary>
		/// Entity informations
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Entity name
			/// </summary>
			public const string EntityName = "CartellaMessaggioFW";
			/// <summary>
			/// Entity set name
			/// </summary>
			public const string EntitySetName = "CartellaMessaggioFWSet";
			#region Properties
			/// <summary>
			/// Descrizione (property informations)
			/// </summary>
			public const string Descrizione = "Descrizione";
			/// <summary>
			/// GruppoFw06 (property informations)
			/// </summary>
			public const string GruppoFw06 = "GruppoFw06";
			/// <summary>
			/// Idcartella (property informations)
			/// </summary>
			public const string Idcartella = "Idcartella";
			/// <summary>
			/// IdFw07 (property informations)
			/// </summary>
			public const string IdFw07 = "IdFw07";
			/// <summary>
			/// IndTipo (property informations)
			/// </summary>
			public const string IndTipo = "IndTipo";
			/// <summary>
			/// Ordine (property informations)
			/// </summary>
			public const string Ordine = "Ordine";
			/// <summary>
			/// UtenteFw07 (property informations)
			/// </summary>
			public const string UtenteFw07 = "UtenteFw07";
			#endregion Properties
		}
		#endregion Informations
		#region DatabaseInformations
		/// <summary>
		/// Database informations
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Table Name
			/// </summary>
			public const string TableName = "FW8A_MSGFOLD";
			#region Properties

			/// <summary>
			/// Descrizione (property database informations)
			/// </summary>
			public const string Descrizione = "FW8A_DESCRIZIONE";

			/// <summary>
			/// GruppoFw06 (property database informations)
			/// </summary>
			public const string GruppoFw06 = "FW8A_GRUPPO_FW06";

			/// <summary>
			/// Idcartella (property database informations)
			/// </summary>
			public const string Idcartella = "FW8A_IDCARTELLA";

			/// <summary>
			/// IdFw07 (property database informations)
			/// </summary>
			public const string IdFw07 = "FW8A_ID_FW07";

			/// <summary>
			/// IndTipo (property database informations)
			/// </summary>
			public const string IndTipo = "FW8A_INDTIPO";

			/// <summary>
			/// Ordine (property database informations)
			/// </summary>
			public const string Ordine = "FW8A_ORDINE";

			/// <summary>
			/// UtenteFw07 (property database informations)
			/// </summary>
			public const string UtenteFw07 = "FW8A_UTENTE_FW07";
			#endregion Properties
		}
		#endregion DatabaseInformations
	}
	#endregion Entity
}
