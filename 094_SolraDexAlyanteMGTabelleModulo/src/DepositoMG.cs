using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData;

namespace SolraDex.Alyante.MG_TabelleModulo {
	/// <summary>
	/// There are no comments for DepositoMG in the schema.
	/// </summary>
	[MetadataType(typeof(DepositoMG_Validations))]
	[DataContractAttribute(IsReference = true)]
	public class DepositoMG : BaseEntity, IEntityWithTypedKey<DepositoMG.DepositoMGKey> {
		#region [ Class Constructor ]
		
		/// <summary>
		/// Registers DepositoMG_Validations as the metadata source, so the rules declared there are
		/// found through TypeDescriptor and not only on this class. This runs once per type, before
		/// first use.
		/// </summary>
		static DepositoMG() {
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DepositoMG), typeof(DepositoMG_Validations)),
				typeof(DepositoMG));
		}
		
		public DepositoMG() {
			// Dataatt is mandatory and cannot be null, so a new deposit starts with a fixed
			// date instead of DateTime.MinValue.
			this._dataatt = new DateTime(1753, 1, 1);
		}
		#endregion
		#region [ Public Properties ]
		
		/// <summary>
		/// There are no comments for Capdep in the schema.
		/// </summary>
		[DataMember()]
		[WellFormedNumber(5, 0)]
		public decimal? Capdep {
			get {
				return this._capdep;
			}
			set {
				// Events fire only on a real change, so reassigning the current value is a no-op.
				// Decimal equality ignores scale: going from 5 to 5.00 raises nothing. Null to
				// null counts as equal.
				if ((object.Equals(value, this._capdep) == false)) {
					// Changing is raised before the field is written and Changed after, so
					// listeners see the old value first and the new one second.
					this.OnPropertyChanging("Capdep");
					this._capdep = value;
					this.OnPropertyChanged("Capdep");
				}
			}
		}

		/// <summary>
		/// There are no comments for CodDep in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(2)]
		[Mandatory()]
		public string CodDep {
			get {
				return this._codDep;
			}
			set {
				// CodDep is part of the key. Changing it also changes what DepositoMGKey reads and
				// what GetHashCode returns.
				if ((object.Equals(value, this._codDep) == false)) {
					this.OnPropertyChanging("CodDep");
					this._codDep = value;
					this.OnPropertyChanged("CodDep");
				}
			}
		}

		/// <summary>
		/// There are no comments for CodRaggdepMg5d in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(2)]
		public string CodRaggdepMg5d {
			get {
				return this._codRaggdepMg5d;
			}
			set {
				if ((object.Equals(value, this._codRaggdepMg5d) == false)) {
					this.OnPropertyChanging("CodRaggdepMg5d");
					this._codRaggdepMg5d = value;
					this.OnPropertyChanged("CodRaggdepMg5d");
				}
			}
		}

		/// <summary>
		/// There are no comments for CodSedeCg31 in the schema.
		/// </summary>
		[DataMember()]
		[WellFormedNumber(5, 0)]
		public decimal? CodSedeCg31 {
			get {
				return this._codSedeCg31;
			}
			set {
				if ((object.Equals(value, this._codSedeCg31) == false)) {
					this.OnPropertyChanging("CodSedeCg31");
					this._codSedeCg31 = value;
					this.OnPropertyChanged("CodSedeCg31");
				}
			}
		}

		/// <summary>
		/// There are no comments for Dataatt in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		public System.DateTime Dataatt {
			get {
				return this._dataatt;
			}
			set {
				if ((object.Equals(value, this._dataatt) == false)) {
					this.OnPropertyChanging("Dataatt");
					this._dataatt = value;
					this.OnPropertyChanged("Dataatt");
				}
			}
		}

		/// <summary>
		/// There are no comments for Datacess in the schema.
		/// </summary>
		[DataMember()]
		public System.DateTime? Datacess {
			get {
				return this._datacess;
			}
			set {
				if ((object.Equals(value, this._datacess) == false)) {
					this.OnPropertyChanging("Datacess");
					this._datacess = value;
					this.OnPropertyChanged("Datacess");
				}
			}
		}

		/// <summary>
		/// There are no comments for Descrdep in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(80)]
		public string Descrdep {
			get {
				return this._descrdep;
			}
			set {
				if ((object.Equals(value, this._descrdep) == false)) {
					this.OnPropertyChanging("Descrdep");
					this._descrdep = value;
					this.OnPropertyChanged("Descrdep");
				}
			}
		}

		/// <summary>
		/// There are no comments for DittaCg18 in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public decimal DittaCg18 {
			get {
				return this._dittaCg18;
			}
			set {
				// DittaCg18 is the second key part. The same rules apply as for CodDep.
				if ((object.Equals(value, this._dittaCg18) == false)) {
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}

		/// <summary>
		/// There are no comments for Faxnumdep in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(20)]
		public string Faxnumdep {
			get {
				return this._faxnumdep;
			}
			set {
				if ((object.Equals(value, this._faxnumdep) == false)) {
					this.OnPropertyChanging("Faxnumdep");
					this._faxnumdep = value;
					this.OnPropertyChanged("Faxnumdep");
				}
			}
		}

		/// <summary>
		/// There are no comments for FlgDepprinc in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public decimal FlgDepprinc {
			get {
				return this._flgDepprinc;
			}
			set {
				if ((object.Equals(value, this._flgDepprinc) == false)) {
					this.OnPropertyChanging("FlgDepprinc");
					this._flgDepprinc = value;
					this.OnPropertyChanged("FlgDepprinc");
				}
			}
		}

		/// <summary>
		/// There are no comments for FlgEslmrp in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public decimal FlgEslmrp {
			get {
				return this._flgEslmrp;
			}
			set {
				if ((object.Equals(value, this._flgEslmrp) == false)) {
					this.OnPropertyChanging("FlgEslmrp");
					this._flgEslmrp = value;
					this.OnPropertyChanged("FlgEslmrp");
				}
			}
		}

		/// <summary>
		/// There are no comments for FlgFisc in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public decimal FlgFisc {
			get {
				return this._flgFisc;
			}
			set {
				if ((object.Equals(value, this._flgFisc) == false)) {
					this.OnPropertyChanging("FlgFisc");
					this._flgFisc = value;
					this.OnPropertyChanged("FlgFisc");
				}
			}
		}

		/// <summary>
		/// There are no comments for FlgSezfix in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public decimal FlgSezfix {
			get {
				return this._flgSezfix;
			}
			set {
				if ((object.Equals(value, this._flgSezfix) == false)) {
					this.OnPropertyChanging("FlgSezfix");
					this._flgSezfix = value;
					this.OnPropertyChanged("FlgSezfix");
				}
			}
		}

		/// <summary>
		/// There are no comments for IdmediaCg99 in the schema.
		/// </summary>
		[DataMember()]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99 {
			get {
				return this._idmediaCg99;
			}
			set {
				if ((object.Equals(value, this._idmediaCg99) == false)) {
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		/// <summary>
		/// There are no comments for IndEmail in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(100)]
		public string IndEmail {
			get {
				return this._indEmail;
			}
			set {
				if ((object.Equals(value, this._indEmail) == false)) {
					this.OnPropertyChanging("IndEmail");
					this._indEmail = value;
					this.OnPropertyChanged("IndEmail");
				}
			}
		}

		/// <summary>
		/// There are no comments for IndIdep in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(30)]
		public string IndIdep {
			get {
				return this._indIdep;
			}
			set {
				if ((object.Equals(value, this._indIdep) == false)) {
					this.OnPropertyChanging("IndIdep");
					this._indIdep = value;
					this.OnPropertyChanged("IndIdep");
				}
			}
		}

		/// <summary>
		/// There are no comments for IndInterest in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public decimal IndInterest {
			get {
				return this._indInterest;
			}
			set {
				if ((object.Equals(value, this._indInterest) == false)) {
					this.OnPropertyChanging("IndInterest");
					this._indInterest = value;
					this.OnPropertyChanged("IndInterest");
				}
			}
		}

		/// <summary>
		/// There are no comments for Locdep in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(30)]
		public string Locdep {
			get {
				return this._locdep;
			}
			set {
				if ((object.Equals(value, this._locdep) == false)) {
					this.OnPropertyChanging("Locdep");
					this._locdep = value;
					this.OnPropertyChanged("Locdep");
				}
			}
		}

		/// <summary>
		/// There are no comments for Nic in the schema.
		/// </summary>
		[DataMember()]
		[WellFormedNumber(5, 0)]
		public decimal? Nic {
			get {
				return this._nic;
			}
			set {
				if ((object.Equals(value, this._nic) == false)) {
					this.OnPropertyChanging("Nic");
					this._nic = value;
					this.OnPropertyChanged("Nic");
				}
			}
		}

		/// <summary>
		/// There are no comments for Provdep in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(2)]
		public string Provdep {
			get {
				return this._provdep;
			}
			set {
				if ((object.Equals(value, this._provdep) == false)) {
					this.OnPropertyChanging("Provdep");
					this._provdep = value;
					this.OnPropertyChanged("Provdep");
				}
			}
		}

		/// <summary>
		/// There are no comments for Respdep in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(30)]
		public string Respdep {
			get {
				return this._respdep;
			}
			set {
				if ((object.Equals(value, this._respdep) == false)) {
					this.OnPropertyChanging("Respdep");
					this._respdep = value;
					this.OnPropertyChanged("Respdep");
				}
			}
		}

		/// <summary>
		/// There are no comments for Telnumdep in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(20)]
		public string Telnumdep {
			get {
				return this._telnumdep;
			}
			set {
				if ((object.Equals(value, this._telnumdep) == false)) {
					this.OnPropertyChanging("Telnumdep");
					this._telnumdep = value;
					this.OnPropertyChanged("Telnumdep");
				}
			}
		}

		/// <summary>
		/// This cast holds because CreateKey always builds a DepositoMGKey.
		/// </summary>
		public DepositoMGKey CurrentKey { get { return (DepositoMGKey)((IEntityWithKey)this).CurrentKey; } }

		#endregion
		#region [ Public Methods ]
		/// <summary>
		/// Equality is by key only: CodDep and DittaCg18. Two instances with the same key but
		/// different descriptions, flags or contacts compare equal unless an extension says
		/// otherwise.
		/// </summary>
		public override bool Equals(object obj) {
			if (!base.Equals(obj))
				return false;
			// This cast relies on base.Equals having already returned false for null and for
			// objects of another type.
			var other = (DepositoMG)obj;
			if (!object.Equals(this.CodDep, other.CodDep))
				return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18))
				return false;
			
			// The key check comes first; the base hook only sees pairs whose keys already match.
			if (!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
			// A partial part of this class may implement ICanExtendEntityEquals to add conditions.
			// Without it, a key match is enough.
			var partialExtensionHandler = this as ICanExtendEntityEquals<DepositoMG>;
			if (partialExtensionHandler == null)
				return true;
			return partialExtensionHandler.ExtendEquals(other);
		}

		/// <summary>
		/// Hashes the same fields Equals compares, so equal entities hash equally. A null CodDep
		/// contributes 0. Changing a key field while the entity is in a hashed collection moves its
		/// bucket.
		/// </summary>
		public override int GetHashCode() {
			int hashCode =
				(CodDep == null ? 0 : CodDep.GetHashCode()) ^
				DittaCg18.GetHashCode();
			var partialExtensionHandler = this as ICanExtendEntityEquals<DepositoMG>;
			if (partialExtensionHandler == null)
				return hashCode;
			// The extension hash is mixed in only when the extension exists, which matches the
			// Equals rule above.
			return hashCode ^ partialExtensionHandler.ExtendGetHashCode();
		}

		public static bool operator ==(DepositoMG obj, DepositoMG other) {
			// Null-safe: two nulls are equal, and null never equals an instance. Otherwise the
			// overridden Equals decides.
			return ((object)obj == null) ? ((object)other == null) : obj.Equals(other);
		}
		
		public static bool operator !=(DepositoMG obj, DepositoMG other) {
			return !(obj == other);
		}

		#endregion
		#region [ Public Methods ]
		
		/// <summary>
		/// Builds a detached key whose parts live in the key's own fields.
		/// </summary>
		public override IEntityKey CreateKey() {
			return new DepositoMGKey();
		}
		
		/// <summary>
		/// Builds a key bound to the entity. Passing another entity type throws on the cast.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity) {
			return new DepositoMGKey(((DepositoMG)currentEntity));
		}
		#endregion
		#region [ Key Class ]
		
		/// <summary>
		/// Key for DepositoMG, made of CodDep and DittaCg18.
		/// </summary>
		[DataContractAttribute(IsReference = true)]
		public class DepositoMGKey : BaseKey {
			private string _codDep;
			private decimal _dittaCg18;
			
			public DepositoMGKey() {}

			public DepositoMGKey(DepositoMG currentEntity) : base(currentEntity) {}

			[DataMember()]
			public string CodDep {
				get {
					// A bound key always reads through to its entity, so it cannot drift from the
					// entity's values.
					if (base.EntityOwner != null) {
						return ((DepositoMG)base.EntityOwner).CodDep;
					}
					else {
						return this._codDep;
					}
				}
				// The value is kept locally and also written to the owner. A bound key edit
				// therefore raises the entity's change events and changes its hash.
				set {
					this._codDep = value;
					if (base.EntityOwner != null) {
						((DepositoMG)base.EntityOwner).CodDep = value;
					}
				}
			}

			[DataMember()]
			public decimal DittaCg18 {
				get {
					if (base.EntityOwner != null) {
						return ((DepositoMG)base.EntityOwner).DittaCg18;
					}
					else {
						return this._dittaCg18;
					}
				}
				set {
					this._dittaCg18 = value;
					if (base.EntityOwner != null) {
						((DepositoMG)base.EntityOwner).DittaCg18 = value;
					}
				}
			}
		}
		#endregion
		#region [ Database Informations ]
		
		/// <summary>
		/// Storage names for the table and each column. Each constant carries the same name as the
		/// property it maps.
		/// </summary>
		public static class DatabaseInformations {
			public const string
				TableName = "MG58_DEPOSITI",
				Capdep = "MG58_CAPDEP",
				CodDep = "MG58_CODDEP",
				CodRaggdepMg5d = "MG58_CODRAGGDEP_MG5D",
				CodSedeCg31 = "MG58_CODSEDE_CG31",
				Dataatt = "MG58_DATAATT",
				Datacess = "MG58_DATACESS",
				Descrdep = "MG58_DESCRDEP",
				DittaCg18 = "MG58_DITTA_CG18",
				Faxnumdep = "MG58_FAXNUMDEP",
				FlgDepprinc = "MG58_FLGDEPPRINC",
				FlgEslmrp = "MG58_FLGESLMRP",
				FlgFisc = "MG58_FLGFISC",
				FlgSezfix = "MG58_FLGSEZFIX",
				IdmediaCg99 = "MG58_IDMEDIA_CG99",
				IndEmail = "MG58_INDEMAIL",
				IndIdep = "MG58_INDIDEP",
				IndInterest = "MG58_INDINTEREST",
				Locdep = "MG58_LOCDEP",
				Nic = "MG58_NIC",
				Provdep = "MG58_PROVDEP",
				Respdep = "MG58_RESPDEP",
				Telnumdep = "MG58_TELNUMDEP";
		}
		#endregion
		#region [ Entity Informations ]
		
		/// <summary>
		/// Property names as plain strings. They must stay equal to the names passed to
		/// OnPropertyChanging and OnPropertyChanged.
		/// </summary>
		public static class Informations {
			public const string
				EntityName = "DepositoMG",
				EntitySetName = "DepositoMGSet",
				Capdep = "Capdep",
				CodDep = "CodDep",
				CodRaggdepMg5d = "CodRaggdepMg5d",
				CodSedeCg31 = "CodSedeCg31",
				Dataatt = "Dataatt",
				Datacess = "Datacess",
				Descrdep = "Descrdep",
				DittaCg18 = "DittaCg18",
				Faxnumdep = "Faxnumdep",
				FlgDepprinc = "FlgDepprinc",
				FlgEslmrp = "FlgEslmrp",
				FlgFisc = "FlgFisc",
				FlgSezfix = "FlgSezfix",
				IdmediaCg99 = "IdmediaCg99",
				IndEmail = "IndEmail",
				IndIdep = "IndIdep",
				IndInterest = "IndInterest",
				Locdep = "Locdep",
				Nic = "Nic",
				Provdep = "Provdep",
				Respdep = "Respdep",
				Telnumdep = "Telnumdep";
		}
		#endregion
		#region [ Private Fields ]
		private decimal? _capdep;
		private string _codDep;
		private string _codRaggdepMg5d;
		private decimal? _codSedeCg31;
		private System.DateTime _dataatt;
		private System.DateTime? _datacess;
		private string _descrdep;
		private decimal _dittaCg18;
		private string _faxnumdep;
		private decimal _flgDepprinc;
		private decimal _flgEslmrp;
		private decimal _flgFisc;
		private decimal _flgSezfix;
		private decimal? _idmediaCg99;
		private string _indEmail;
		private string _indIdep;
		private decimal _indInterest;
		private string _locdep;
		private decimal? _nic;
		private string _provdep;
		private string _respdep;
		private string _telnumdep;
		#endregion
	}
}
