/*
 * Defines a data entity for a header record that carries optional dates, a text account field and
 * numeric flags, identified by a two-part key (DittaCg18, NumregCo99). While a DocumentoTestataMG
 * parent is attached, both key parts are read from the parent's "Ditta" and "NumReg" values; when
 * it is detached, they come from local fields. The nested key class and the entity keep those
 * values in step: writes on either side reach the other. Setters raise change notifications only
 * when the value really changes. Equality and hashing are built on the two key parts.
 */
using System;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel;
using SolraDex.AlyCE.Protocol.DataAnnotations;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts;
namespace SolraDex.Alyante.MG_Documenti {
	/// <summary>
	/// Documento di testata ratei e risconti IVA
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType( typeof(DocumentoTestataRateiMG_Validations) )]
	public class DocumentoTestataRateiMG : BaseEntity, IEntityWithTypedKey<DocumentoTestataRateiMG.DocumentoTestataRateiMGKey> {
		/// <summary>
		/// Identifica il database in cui è localizzata una determinata tabella.
		/// </summary>
		public static class DatabaseInformations {
			/// <summary>
			/// Maps each property to its database column name; TableName names the table itself.
			/// </summary>
			public const String TableName = "DO23_DOCTESTARATEI";
			public const String Adatacomp = "DO23_ADATACOMP";
			public const String Contopar = "DO23_CONTOPAR";
			public const String Dadatacomp = "DO23_DADATACOMP";
			public const String Datacompivaman = "DO23_DATACOMPIVAMAN";
			public const String Dataregesinc = "DO23_DATAREGESINC";
			public const String Dataregesprec = "DO23_DATAREGESPREC";
			public const String DittaCg18 = "DO23_DITTA_CG18";
			public const String FlgDaav = "DO23_FLGDAAV";
			public const String FlgDisatcoge = "DO23_FLGDISATCOGE";
			public const String IndTipocomp = "DO23_INDTIPOCOMP";
			public const String NumregCo99 = "DO23_NUMREG_CO99";
		}
		/// <summary>
		/// This class lists the informations about the DocumentoTestataRateiMG entity
		/// </summary>
		public static class Informations {
			/// <summary>
			/// Property names as plain strings, identical to those passed to OnPropertyChanging and
			/// OnPropertyChanged, plus the entity and entity set names.
			/// </summary>
			public const String EntityName = "DocumentoTestataRateiMG";
			public const String EntitySetName = "DocumentoTestataRateiMGSet";
			public const String Adatacomp = "Adatacomp";
			public const String Contopar = "Contopar";
			public const String Dadatacomp = "Dadatacomp";
			public const String Datacompivaman = "Datacompivaman";
			public const String Dataregesinc = "Dataregesinc";
			public const String Dataregesprec = "Dataregesprec";
			public const String DittaCg18 = "DittaCg18";
			public const String FlgDaav = "FlgDaav";
			public const String FlgDisatcoge = "FlgDisatcoge";
			public const String IndTipocomp = "IndTipocomp";
			public const String NumregCo99 = "NumregCo99";
			public const String Parent = "Parent";
		}
		/// <summary>
		/// Key of the entity; when EntityOwner is non-null, reads come from the owning entity and
		/// writes go to both the local field and the entity.
		/// </summary>
		[DataContract(IsReference = true)]
		public class DocumentoTestataRateiMGKey : BaseKey {
			/// <summary>
			/// Backing values used only while the key has no EntityOwner.
			/// </summary>
			private Decimal _dittaCg18;
			private String _numregCo99;
			public DocumentoTestataRateiMGKey() {
				#region Properties initialization
				#endregion
			}
			/// <summary>
			/// Binds the key to an entity through BaseKey; CreateKey(IEntity) uses this overload.
			/// </summary>
			public DocumentoTestataRateiMGKey(DocumentoTestataRateiMG currentEntity)
				: base(currentEntity)
			{
				#region Properties initialization
				#endregion
			}
			/// <summary>
			/// Read/Write LOCAL property (Database name: DO23_DITTA_CG18)
			/// </summary>
			[DataMember]
			public Decimal DittaCg18 {
				get {
					// Example: with an owner whose DittaCg18 is 3, this returns 3 even if
					// _dittaCg18 still holds 0.
					if (this.EntityOwner != null) return ((DocumentoTestataRateiMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set {
					// The local field is written first, so the value survives if the owner is
					// later removed; if this key is the entity's CurrentKey, the round trip ends
					// because the entity setter then finds the value already stored.
					_dittaCg18 = value;
					if (this.EntityOwner != null) {
						((DocumentoTestataRateiMG)this.EntityOwner).DittaCg18 = value;
					}
				}
			}
			/// <summary>
			/// Read/Write LOCAL property (Database name: DO23_NUMREG_CO99)
			/// </summary>
			[DataMember]
			public String NumregCo99 {
				get {
					if (this.EntityOwner != null) return ((DocumentoTestataRateiMG)this.EntityOwner).NumregCo99;
					return _numregCo99;
				}
				set {
					_numregCo99 = value;
					if (this.EntityOwner != null) {
						((DocumentoTestataRateiMG)this.EntityOwner).NumregCo99 = value;
					}
				}
			}
		}
		/// <summary>
		/// Runs once before the type is first used and registers
		/// DocumentoTestataRateiMG_Validations as the metadata source, so TypeDescriptor-based
		/// consumers see the attributes declared there.
		/// </summary>
		static DocumentoTestataRateiMG()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoTestataRateiMG), typeof(DocumentoTestataRateiMG_Validations)), typeof(DocumentoTestataRateiMG));
		}
		public DocumentoTestataRateiMG() : base() {
			#region Properties initialization
			#endregion
		}
		private System.Nullable<System.DateTime> _adatacomp;
		/// <summary>
		/// Read/Write property (Database name: DO23_ADATACOMP)
		/// </summary>
		[DataMember()]
		public System.Nullable<System.DateTime> Adatacomp {
			get {
				return _adatacomp;
			}
			set {
				// Object.Equals compares the boxed nullable values, so null against null counts as
				// equal; assigning the current value raises no events.
				if (!Object.Equals(value, _adatacomp))
				{
					OnPropertyChanging("Adatacomp");
					_adatacomp = value;
					OnPropertyChanged("Adatacomp");
				}
			}
		}
		private String _contopar;
		/// <summary>
		/// Read/Write property (Database name: DO23_CONTOPAR)
		/// </summary>
		[DataMember, MaxTextLength(10)]
		public String Contopar {
			get {
				return _contopar;
			}
			set {
				// MaxTextLength(10) is declared for validation only; this setter accepts a string
				// of any length.
				if (!Object.Equals(value, _contopar))
				{
					OnPropertyChanging("Contopar");
					_contopar = value;
					OnPropertyChanged("Contopar");
				}
			}
		}
		private System.Nullable<System.DateTime> _dadatacomp;
		/// <summary>
		/// Read/Write property (Database name: DO23_DADATACOMP)
		/// </summary>
		[DataMember()]
		public System.Nullable<System.DateTime> Dadatacomp {
			get {
				return _dadatacomp;
			}
			set {
				if (!Object.Equals(value, _dadatacomp))
				{
					OnPropertyChanging("Dadatacomp");
					_dadatacomp = value;
					OnPropertyChanged("Dadatacomp");
				}
			}
		}
		private System.Nullable<System.DateTime> _datacompivaman;
		/// <summary>
		/// Read/Write property (Database name: DO23_DATACOMPIVAMAN)
		/// </summary>
		[DataMember()]
		public System.Nullable<System.DateTime> Datacompivaman {
			get {
				return _datacompivaman;
			}
			set {
				if (!Object.Equals(value, _datacompivaman))
				{
					OnPropertyChanging("Datacompivaman");
					_datacompivaman = value;
					OnPropertyChanged("Datacompivaman");
				}
			}
		}
		private System.Nullable<System.DateTime> _dataregesinc;
		/// <summary>
		/// Read/Write property (Database name: DO23_DATAREGESINC)
		/// </summary>
		[DataMember()]
		public System.Nullable<System.DateTime> Dataregesinc {
			get {
				return _dataregesinc;
			}
			set {
				if (!Object.Equals(value, _dataregesinc))
				{
					OnPropertyChanging("Dataregesinc");
					_dataregesinc = value;
					OnPropertyChanged("Dataregesinc");
				}
			}
		}
		private System.Nullable<System.DateTime> _dataregesprec;
		/// <summary>
		/// Read/Write property (Database name: DO23_DATAREGESPREC)
		/// </summary>
		[DataMember()]
		public System.Nullable<System.DateTime> Dataregesprec {
			get {
				return _dataregesprec;
			}
			set {
				if (!Object.Equals(value, _dataregesprec))
				{
					OnPropertyChanging("Dataregesprec");
					_dataregesprec = value;
					OnPropertyChanged("Dataregesprec");
				}
			}
		}
		/// <summary>
		/// Chiave della ditta
		/// </summary>
		private Decimal _dittaCg18;
		/// <summary>
		/// Read-Write LOCAL property (Parent relationship) (Database name: DO23_DITTA_CG18)
		/// </summary>
		[DataMember(), Mandatory(), WellFormedNumber(5, 0)]
		internal Decimal DittaCg18 {
			// While a parent is attached, every read returns the parent's "Ditta" value unboxed as
			// Decimal and ignores _dittaCg18.
			get {
				if (this.Parent != null) {
					Decimal dittaCg18 = (Decimal)this.Parent.GetPropertyValue("Ditta");
					return (Decimal)this.Parent.GetPropertyValue("Ditta");
				}
				return _dittaCg18;
			}
			private set {
				// Events fire and the key is updated only when there is no parent and the value
				// differs; otherwise only the field is written, and with a parent attached the
				// getter keeps returning the parent's value.
				if(!Object.Equals(value, _dittaCg18) && this.Parent == null)
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					// Keeps the entity key in step with the property, so the key follows a local
					// change.
					this.CurrentKey.DittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
				else
					_dittaCg18 = value;
			}
		}
		/// <summary>
		/// Mandatory and WellFormedNumber(1, 0) are checked by validation, not by this setter;
		/// FlgDisatcoge and IndTipocomp below follow the same pattern.
		/// </summary>
		private Decimal _flgDaav;
		/// <summary>
		/// Read/Write property (Database name: DO23_FLGDAAV)
		/// </summary>
		[DataMember(), Mandatory(), WellFormedNumber(1, 0)]
		public Decimal FlgDaav {
			get {
				return _flgDaav;
			}
			set {
				if (!Object.Equals(value, _flgDaav))
				{
					OnPropertyChanging("FlgDaav");
					_flgDaav = value;
					OnPropertyChanged("FlgDaav");
				}
			}
		}
		private Decimal _flgDisatcoge;
		/// <summary>
		/// Read/Write property (Database name: DO23_FLGDISATCOGE)
		/// </summary>
		[DataMember(), Mandatory(), WellFormedNumber(1, 0)]
		public Decimal FlgDisatcoge {
			get {
				return _flgDisatcoge;
			}
			set {
				if (!Object.Equals(value, _flgDisatcoge))
				{
					OnPropertyChanging("FlgDisatcoge");
					_flgDisatcoge = value;
					OnPropertyChanged("FlgDisatcoge");
				}
			}
		}
		/// <summary>
		/// Declares WellFormedNumber(2, 0), unlike the two flags above, which declare (1, 0).
		/// </summary>
		private Decimal _indTipocomp;
		/// <summary>
		/// Read/Write property (Database name: DO23_INDTIPOCOMP)
		/// </summary>
		[DataMember(), Mandatory(), WellFormedNumber(2, 0)]
		public Decimal IndTipocomp {
			get {
				return _indTipocomp;
			}
			set {
				if (!Object.Equals(value, _indTipocomp))
				{
					OnPropertyChanging("IndTipocomp");
					_indTipocomp = value;
					OnPropertyChanged("IndTipocomp");
				}
			}
		}
		/// <summary>
		/// Chiave del documento nella contabilità
		/// </summary>
		private String _numregCo99;
		/// <summary>
		/// Read-Write LOCAL property (Parent relationship) (Database name: DO23_NUMREG_CO99)
		/// </summary>
		[DataMember(), Mandatory(), MaxTextLength(12)]
		internal String NumregCo99 {
			// Works like DittaCg18: with a parent attached, the value comes from the parent's
			// "NumReg" on every read.
			get {
				if (this.Parent != null) {
					String numreg = (String)this.Parent.GetPropertyValue("NumReg");
					return (String)this.Parent.GetPropertyValue("NumReg");
				}
				return _numregCo99;
			}
			private set {
				// Same rule as DittaCg18: only a detached entity with a changed value raises
				// events and updates the key.
				if(!Object.Equals(value, _numregCo99) && this.Parent == null)
				{
					OnPropertyChanging("NumregCo99");
					_numregCo99 = value;
					this.CurrentKey.NumregCo99 = value;
					OnPropertyChanged("NumregCo99");
				}
				else
					_numregCo99 = value;
			}
		}
		/// <summary>
		/// Current entity key (identifies the unique key of the entity)
		/// </summary>
		public new DocumentoTestataRateiMGKey CurrentKey { get { return (DocumentoTestataRateiMGKey)((IEntityWithKey)this).CurrentKey; } }
		/// <summary>
		/// Read-Write LOCAL property (Parent relationship)
		/// </summary>
		[DataMember()]
		public DocumentoTestataMG Parent {
			// The "as" cast yields null when the parent entity is absent or is not a
			// DocumentoTestataMG.
			get {
				return ((IEntity)this).ParentEntity as DocumentoTestataMG;
			}
			internal set {
				// Order matters: the parent is stored before the key parts are copied, so the
				// DittaCg18 and NumregCo99 setters see a non-null Parent and only write their
				// fields, without events or key updates.
				if(!Object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					// On detaching (null), the fields keep the last copied parent values, which
					// the getters then return.
					if(value != null)
					{
						DittaCg18 = (Decimal)Parent.GetPropertyValue("Ditta");
						NumregCo99 = (String)Parent.GetPropertyValue("NumReg");
					}
					OnPropertyChanged("Parent");
				}
			}
		}
		#region Equality comparer support
		/// <summary>
		/// Checks run from cheapest to most specific: base equality, then both key parts (which
		/// follow the parent when one is attached), then the base check for added items, then an
		/// optional extension.
		/// </summary>
		public override bool Equals(object obj) {
			if(!base.Equals(obj))
				return false;
			DocumentoTestataRateiMG other = (DocumentoTestataRateiMG)obj;
			if(!Object.Equals(this.DittaCg18, other.DittaCg18) || !Object.Equals(this.NumregCo99, other.NumregCo99)) return false;
			if(!base.CustomEqualityEvaluationForAddedItems(other)) return false;
			ICanExtendEntityEquals<DocumentoTestataRateiMG> canExtend = this as ICanExtendEntityEquals<DocumentoTestataRateiMG>;
			if(canExtend != null)
				return canExtend.ExtendEquals(other);
			return true;
		}

		public override int GetHashCode() {
			// XOR of the key parts' hashes, with 0 for a null NumregCo99, so entities whose keys
			// are equal get equal hashes, as Equals requires.
			var result = this.DittaCg18.GetHashCode() ^ (this.NumregCo99 != null ? this.NumregCo99.GetHashCode() : 0);
			ICanExtendEntityEquals<DocumentoTestataRateiMG> canExtend = this as ICanExtendEntityEquals<DocumentoTestataRateiMG>;
			if(canExtend != null)
				return result ^ canExtend.ExtendGetHashCode();
			return result;
		}

		/// <summary>
		/// "is" is false for null, so a null left side equals only a null right side; otherwise the
		/// comparison goes to Equals.
		/// </summary>
		public static bool operator ==(DocumentoTestataRateiMG obj, DocumentoTestataRateiMG other) {
			if(obj is DocumentoTestataRateiMG)
				return obj.Equals(other);
			return (object)other == null;
		}

		public static bool operator !=(DocumentoTestataRateiMG obj, DocumentoTestataRateiMG other) {
			return !(obj == other);
		}

		#endregion
		#region CreateKey methods
		/// <summary>
		/// The parameterless overload returns a detached key that uses its own fields; the overload
		/// below binds the key to the given entity, and its cast throws if that entity is of
		/// another type.
		/// </summary>
		public override IEntityKey CreateKey() {
			return new DocumentoTestataRateiMGKey();
		}
		public override IEntityKey CreateKey(IEntity currentEntity) {
			return new DocumentoTestataRateiMGKey((DocumentoTestataRateiMG)currentEntity);
		}
		#endregion
	}
} // Namespace: SolraDex.Alyante.MG_Documenti
