/*
 * Holds the commission data of a document header as a serializable entity, with validation
 * attributes registered from a separate metadata type. Property setters raise change notifications
 * only when the value actually changes. Two key fields, DittaCg18 and NumregCo99, come from the
 * parent DocumentoTestataMG whenever one is attached, and otherwise from local fields. The nested
 * key class forwards reads and writes to its owning entity. The agent code and the agent id are
 * kept in step through a business service that is created for each lookup. Equality and hashing
 * use the three key values.
 */
namespace SolraDex.Alyante.MG_Documenti
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Shared.Contracts;

	#region DocumentoTestataProvvigioniMG

	/// <summary>
	/// Testata Documento - Provvigioni
	/// </summary>
	[MetadataType(typeof(DocumentoTestataProvvigioniMG_Validations))]
	[DataContract(IsReference = true)]
	public class DocumentoTestataProvvigioniMG : BaseEntity, IEntityWithTypedKey<DocumentoTestataProvvigioniMG.DocumentoTestataProvvigioniMGKey>
	{
		#region BackingFields
		/// <summary>
		/// Backing stores. While Parent is set, the getters ignore _dittaCg18 and _numregCo99. The
		/// agent hooks write _codiceAgente and _idagenteMg17 directly, so those writes raise no
		/// change events.
		/// </summary>
		private Nullable<decimal> _annoPa23;
		private String _codiceAgente;
		private decimal _dittaCg18;
		private Nullable<decimal> _flgPers;
		private Nullable<decimal> _flgProvsosp;
		private decimal _flgProvvar;
		private Nullable<decimal> _flgSt;
		private Nullable<decimal> _flgStarcred;
		private decimal _flgStenas;
		private Int32 _idagenteMg17;
		private Nullable<decimal> _idmediaCg99;
		private decimal _imponprov;
		private decimal _imponprovVal;
		private decimal _imporprov;
		private decimal _imporprovVal;
		private Nullable<decimal> _indPers;
		private Nullable<decimal> _indSt;
		private decimal _indTipomov;
		private String _noteprov;
		private String _numregCo99;
		private decimal _provmedia;
		private Nullable<decimal> _trimestrePa23;
		#endregion

		#region Constructor
		/// <summary>
		/// Runs once per type. It makes the attributes declared on
		/// DocumentoTestataProvvigioniMG_Validations visible through TypeDescriptor as if they were
		/// declared on this class.
		/// </summary>
		static DocumentoTestataProvvigioniMG()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoTestataProvvigioniMG), typeof(DocumentoTestataProvvigioniMG_Validations)), typeof(DocumentoTestataProvvigioniMG));
		}

		public DocumentoTestataProvvigioniMG ()
		{
		}
		#endregion
		#region Public properties

		[DataMember]
		[WellFormedNumber(4, 0)]
		public Nullable<decimal> AnnoPa23
		{
			get
			{
				return _annoPa23;
			}
			set
			{
				// The plain setters all work this way: object.Equals makes assigning the current
				// value, or null over null, a no-op with no events.
				if (!object.Equals(value, _annoPa23))
				{
					this.OnPropertyChanging("AnnoPa23");
					_annoPa23 = value;
					this.OnPropertyChanged("AnnoPa23");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public String CodiceAgente
		{
			get
			{
				return _codiceAgente;
			}
			set
			{
				// The equality check uses the caller's value, before PreSet can replace it.
				// Assigning "" when the code is already "" does nothing, even if an id is set.
				if (!object.Equals(value, _codiceAgente))
				{
					this.OnPropertyChanging("CodiceAgente");
					// Order matters. PreSet may swap an empty value for the code of the current
					// id. After the field is stored, PostSet overwrites _idagenteMg17 from the new
					// code without an IdagenteMg17 event. For example, with id 5, assigning ""
					// stores the code that the service returns for 5, if that code is non-empty.
					PreSet_CodiceAgente(ref value);
					_codiceAgente = value;
					PostSet_CodiceAgente(value);
					this.OnPropertyChanged("CodiceAgente");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		internal decimal DittaCg18
		{
			get
			{
				// With a parent attached, each read returns the parent's "Ditta" value unboxed as
				// decimal, so the local field is only a fallback.
				if (Parent != null)
				{
					System.Decimal keyValue = ((System.Decimal)Parent.GetPropertyValue("Ditta") );
					return ((System.Decimal)Parent.GetPropertyValue("Ditta") );
				}
				return _dittaCg18;
			}
			private set
			{
				// Only a detached entity with a changed value raises events and updates its key.
				// In every other case the value is stored silently.
				if (!object.Equals(value, _dittaCg18) && Parent == null)
				{
					this.OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
				
					// This call re-enters the entity. The key setter assigns DittaCg18 back on its
					// owner, but the value now equals _dittaCg18, so the else branch just stores
					// it and the recursion stops.
					this.CurrentKey.DittaCg18 = value;
				
				
					this.OnPropertyChanged("DittaCg18");
				}
				else
				{
					// Reached when the value is unchanged or when a parent is attached, as happens
					// when the Parent setter copies values in. No notification is raised and the
					// key is not touched.
					_dittaCg18 = value;
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public Nullable<decimal> FlgPers
		{
			get
			{
				return _flgPers;
			}
			set
			{
				if (!object.Equals(value, _flgPers))
				{
					this.OnPropertyChanging("FlgPers");
					_flgPers = value;
					this.OnPropertyChanged("FlgPers");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public Nullable<decimal> FlgProvsosp
		{
			get
			{
				return _flgProvsosp;
			}
			set
			{
				if (!object.Equals(value, _flgProvsosp))
				{
					this.OnPropertyChanging("FlgProvsosp");
					_flgProvsosp = value;
					this.OnPropertyChanged("FlgProvsosp");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public decimal FlgProvvar
		{
			get
			{
				return _flgProvvar;
			}
			set
			{
				if (!object.Equals(value, _flgProvvar))
				{
					this.OnPropertyChanging("FlgProvvar");
					_flgProvvar = value;
					this.OnPropertyChanged("FlgProvvar");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public Nullable<decimal> FlgSt
		{
			get
			{
				return _flgSt;
			}
			set
			{
				if (!object.Equals(value, _flgSt))
				{
					this.OnPropertyChanging("FlgSt");
					_flgSt = value;
					this.OnPropertyChanged("FlgSt");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public Nullable<decimal> FlgStarcred
		{
			get
			{
				return _flgStarcred;
			}
			set
			{
				if (!object.Equals(value, _flgStarcred))
				{
					this.OnPropertyChanging("FlgStarcred");
					_flgStarcred = value;
					this.OnPropertyChanged("FlgStarcred");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory()]
		public decimal FlgStenas
		{
			get
			{
				return _flgStenas;
			}
			set
			{
				if (!object.Equals(value, _flgStenas))
				{
					this.OnPropertyChanging("FlgStenas");
					_flgStenas = value;
					this.OnPropertyChanged("FlgStenas");
				}
			}
		}

		/// <summary>
		/// The Mandatory and WellFormedNumber attributes on these properties are read by the
		/// validation layer. The setters themselves do not enforce them.
		/// </summary>
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public Int32 IdagenteMg17
		{
			get
			{
				return _idagenteMg17;
			}
			set
			{
				// As with CodiceAgente, the comparison uses the original value. If the id is
				// already 0, assigning 0 does not trigger the lookup from the stored code.
				if (!object.Equals(value, _idagenteMg17))
				{
					this.OnPropertyChanging("IdagenteMg17");
					// PreSet may turn 0 into the id resolved from the current code. PostSet then
					// rewrites _codiceAgente for the stored id without a CodiceAgente event. Each
					// assignment can cost up to two service calls.
					PreSet_IdagenteMg17(ref value);
					_idagenteMg17 = value;
					PostSet_IdagenteMg17(value);
					this.OnPropertyChanged("IdagenteMg17");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 0)]
		public Nullable<decimal> IdmediaCg99
		{
			get
			{
				return _idmediaCg99;
			}
			set
			{
				if (!object.Equals(value, _idmediaCg99))
				{
					this.OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(15, 2)]
		[Mandatory()]
		public decimal Imponprov
		{
			get
			{
				return _imponprov;
			}
			set
			{
				if (!object.Equals(value, _imponprov))
				{
					this.OnPropertyChanging("Imponprov");
					_imponprov = value;
					this.OnPropertyChanged("Imponprov");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(15, 2)]
		[Mandatory()]
		public decimal ImponprovVal
		{
			get
			{
				return _imponprovVal;
			}
			set
			{
				if (!object.Equals(value, _imponprovVal))
				{
					this.OnPropertyChanging("ImponprovVal");
					_imponprovVal = value;
					this.OnPropertyChanged("ImponprovVal");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(15, 2)]
		[Mandatory()]
		public decimal Imporprov
		{
			get
			{
				return _imporprov;
			}
			set
			{
				if (!object.Equals(value, _imporprov))
				{
					this.OnPropertyChanging("Imporprov");
					_imporprov = value;
					this.OnPropertyChanged("Imporprov");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(15, 2)]
		[Mandatory()]
		public decimal ImporprovVal
		{
			get
			{
				return _imporprovVal;
			}
			set
			{
				if (!object.Equals(value, _imporprovVal))
				{
					this.OnPropertyChanging("ImporprovVal");
					_imporprovVal = value;
					this.OnPropertyChanged("ImporprovVal");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		public Nullable<decimal> IndPers
		{
			get
			{
				return _indPers;
			}
			set
			{
				if (!object.Equals(value, _indPers))
				{
					this.OnPropertyChanging("IndPers");
					_indPers = value;
					this.OnPropertyChanged("IndPers");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		public Nullable<decimal> IndSt
		{
			get
			{
				return _indSt;
			}
			set
			{
				if (!object.Equals(value, _indSt))
				{
					this.OnPropertyChanging("IndSt");
					_indSt = value;
					this.OnPropertyChanged("IndSt");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory()]
		public decimal IndTipomov
		{
			get
			{
				return _indTipomov;
			}
			set
			{
				if (!object.Equals(value, _indTipomov))
				{
					this.OnPropertyChanging("IndTipomov");
					_indTipomov = value;
					this.OnPropertyChanged("IndTipomov");
				}
			}
		}

		[DataMember]
		[MaxTextLength(240)]
		public String Noteprov
		{
			get
			{
				return _noteprov;
			}
			set
			{
				if (!object.Equals(value, _noteprov))
				{
					this.OnPropertyChanging("Noteprov");
					_noteprov = value;
					this.OnPropertyChanged("Noteprov");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(12)]
		internal String NumregCo99
		{
			get
			{
				// Same scheme as DittaCg18. While Parent is set, the parent's "NumReg" string is
				// returned on every read.
				if (Parent != null)
				{
					System.String keyValue = ((System.String)Parent.GetPropertyValue("NumReg") );
					return ((System.String)Parent.GetPropertyValue("NumReg") );
				}
				return _numregCo99;
			}
			private set
			{
				// A detached entity that changes value notifies and updates CurrentKey, which
				// re-enters and stops in the else branch. With a parent attached, the value is
				// stored silently.
				if (!object.Equals(value, _numregCo99) && Parent == null)
				{
					this.OnPropertyChanging("NumregCo99");
					_numregCo99 = value;
				
					this.CurrentKey.NumregCo99 = value;
				
				
					this.OnPropertyChanged("NumregCo99");
				}
				else
				{
					_numregCo99 = value;
				}
			}
		}

		[DataMember]
		[WellFormedNumber(6, 3)]
		[Mandatory()]
		public decimal Provmedia
		{
			get
			{
				return _provmedia;
			}
			set
			{
				if (!object.Equals(value, _provmedia))
				{
					this.OnPropertyChanging("Provmedia");
					_provmedia = value;
					this.OnPropertyChanged("Provmedia");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		public Nullable<decimal> TrimestrePa23
		{
			get
			{
				return _trimestrePa23;
			}
			set
			{
				if (!object.Equals(value, _trimestrePa23))
				{
					this.OnPropertyChanging("TrimestrePa23");
					_trimestrePa23 = value;
					this.OnPropertyChanged("TrimestrePa23");
				}
			}
		}

		/// <summary>
		/// Hides the base CurrentKey with a typed view. It casts the key held by IEntityWithKey,
		/// which the CreateKey overrides below produce as DocumentoTestataProvvigioniMGKey.
		/// </summary>
		public new DocumentoTestataProvvigioniMGKey CurrentKey
		{
			get
			{
				return (DocumentoTestataProvvigioniMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		[DataMember]
		public DocumentoTestataMG Parent
		{
			get
			{
				// The cast with as makes a parent of any other type read as null, so DittaCg18 and
				// NumregCo99 then fall back to their local fields.
				return ((IEntity)this).ParentEntity as DocumentoTestataMG;
			}
			internal set
			{
				// ParentEntity is assigned before the values are copied. Because Parent is then
				// non-null, both private setters take their silent branch. After a later detach,
				// the fields still hold the last values copied from the parent.
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					this.OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					if (value != null)
					{
						this.DittaCg18 = ((System.Decimal)Parent.GetPropertyValue("Ditta") );
						this.NumregCo99 = ((System.String)Parent.GetPropertyValue("NumReg") );
					}
					this.OnPropertyChanged("Parent");
				}
			}
		}

		#endregion

		#region Overrides

		public override bool Equals(object obj)
		{
			// The direct cast below assumes that obj is this type once base.Equals has passed.
			if (!base.Equals(obj))
			{
				return false;
			}

			DocumentoTestataProvvigioniMG other = (DocumentoTestataProvvigioniMG)obj;
			// Uses the getters, so an attached parent's Ditta and NumReg take part in the
			// comparison.
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.IdagenteMg17, other.IdagenteMg17)) return false;
			if (!object.Equals(this.NumregCo99, other.NumregCo99)) return false;
			
			if (!base.CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}

			if (this is ICanExtendEntityEquals<DocumentoTestataProvvigioniMG>)
			{
				// When the instance implements the extension interface, that check decides the
				// result after all the key checks have passed.
				return ((ICanExtendEntityEquals<DocumentoTestataProvvigioniMG>)this).ExtendEquals(other); //If the current instance implements the extension, call the extension method
			}
			return true;
		}

		public override int GetHashCode()
		{
			// XOR of the three key values, where a null NumregCo99 contributes 0. The hash follows
			// the key fields and the parent, so it changes if they change while the object sits in
			// a hashed collection.
			int result = (this.DittaCg18.GetHashCode() ^ this.IdagenteMg17.GetHashCode() ^ (this.NumregCo99 != null ? this.NumregCo99.GetHashCode() : 0) );

			if (this is ICanExtendEntityEquals<DocumentoTestataProvvigioniMG>)
			{
				// Mixed in so that objects compared through ExtendEquals can also hash
				// differently.
				return result ^ ((ICanExtendEntityEquals<DocumentoTestataProvvigioniMG>)this).ExtendGetHashCode(); //If the current instance implements the extension, call the extension method
			}
			return result;
		}

		public static bool operator ==(DocumentoTestataProvvigioniMG obj, DocumentoTestataProvvigioniMG other)
		{
			// A null left side is equal only to a null right side. Otherwise the override of
			// Equals decides.
			return ((object)obj != null) ? obj.Equals(other) : ((object)other == null);
		}

		public static bool operator !=(DocumentoTestataProvvigioniMG obj, DocumentoTestataProvvigioniMG other)
		{
			return !(obj == other);
		}

		/// <summary>
		/// An unowned key keeps its values in its own fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new DocumentoTestataProvvigioniMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The entity is passed to the BaseKey constructor. When EntityOwner is set, the key's
			// getters read from the entity.
			return new DocumentoTestataProvvigioniMGKey((DocumentoTestataProvvigioniMG)currentEntity);
		}

		#endregion

		#region Custom logiс

		#region Key methods

		/// <summary>
		/// Composite key of DittaCg18, IdagenteMg17 and NumregCo99. Each property reads from
		/// EntityOwner when there is one and otherwise from its own field. A write always updates
		/// the field and is also pushed to the owner. For example, on an owned key whose entity has
		/// a parent, DittaCg18 returns the parent's Ditta.
		/// </summary>
		[DataContract(IsReference = true)]
		public class DocumentoTestataProvvigioniMGKey : BaseKey
		{
			private decimal _dittaCg18;
			private Int32 _idagenteMg17;
			private String _numregCo99;

			public DocumentoTestataProvvigioniMGKey()
			{
			}

			public DocumentoTestataProvvigioniMGKey(DocumentoTestataProvvigioniMG currentEntity)
				:base(currentEntity)
			{
			}

			[DataMember]
			public decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
					{
						return ((DocumentoTestataProvvigioniMG)this.EntityOwner).DittaCg18;
					}
					return _dittaCg18;
				}
				set
				{
					_dittaCg18 = value;
					// Pushing the value to the owner goes through the entity setter. That setter
					// does not call the key again when the value is unchanged or a parent is
					// attached.
					if (this.EntityOwner != null)
					{
						((DocumentoTestataProvvigioniMG)this.EntityOwner).DittaCg18 = value;
					}
				}
			}

			[DataMember]
			public Int32 IdagenteMg17
			{
				get
				{
					if (this.EntityOwner != null)
					{
						return ((DocumentoTestataProvvigioniMG)this.EntityOwner).IdagenteMg17;
					}
					return _idagenteMg17;
				}
				set
				{
					_idagenteMg17 = value;
					// Through the entity's IdagenteMg17 setter, a key write can call the agent
					// service and rewrite the entity's agent code.
					if (this.EntityOwner != null)
					{
						((DocumentoTestataProvvigioniMG)this.EntityOwner).IdagenteMg17 = value;
					}
				}
			}

			[DataMember]
			public String NumregCo99
			{
				get
				{
					if (this.EntityOwner != null)
					{
						return ((DocumentoTestataProvvigioniMG)this.EntityOwner).NumregCo99;
					}
					return _numregCo99;
				}
				set
				{
					_numregCo99 = value;
					if (this.EntityOwner != null)
					{
						((DocumentoTestataProvvigioniMG)this.EntityOwner).NumregCo99 = value;
					}
				}
			}
		}

		#endregion




		
		#region Member PreSet, PostSet, GetExternalValues

		private void PreSet_IdagenteMg17(ref Int32 value)
		{
			// Only a value of 0 is replaced, and only by a non-zero id. The service is still
			// queried whenever the code is non-empty, even if the incoming value is non-zero.
			Int32 IdAgente = 0;
				
			if (_codiceAgente != null && _codiceAgente != string.Empty)
			{
				IdAgente = this.GetIDAgenteFromCodice(_codiceAgente);
			}

			if (value == 0 && IdAgente != 0)
			{
				value = IdAgente;				
			}				
		}

		private void PreSet_CodiceAgente(ref String value)
		{
			string CodiceAgente = "";
			// Mirror of the id hook. The code for the current id is fetched whenever the id is
			// non-zero, but it is used only when the incoming value is null or empty.
			if (_idagenteMg17 != 0 )
			{
				CodiceAgente = this.GetCodiceAgenteFromID(_idagenteMg17);
			}

			if ((value == null || value == string.Empty) && (CodiceAgente != null && CodiceAgente != string.Empty))
			{
				value = CodiceAgente;
			}
		}

		private void PostSet_CodiceAgente(String value)
		{
			// A null or empty code leaves the id unchanged. Otherwise the id becomes whatever the
			// service returns for the code.
			if (value != null && value != string.Empty)
			{
				_idagenteMg17 = this.GetIDAgenteFromCodice(value);
			}
		}

		private void PostSet_IdagenteMg17(Int32 value)
		{
			// An id of 0 leaves the stored code unchanged.
			if (value != 0)
			{
				_codiceAgente = this.GetCodiceAgenteFromID(value);
			}
		}

		private Int32 GetIDAgenteFromCodice(string value)
		{
			// A new factory and service are built for each lookup and disposed afterwards, so no
			// service instance outlives the call.
			IBizFactory factory = new BizFactory();
			IDocumentoTestataAgentiService myBiz = factory.CreateService<IDocumentoTestataAgentiService>();
			Int32 result = myBiz.GetIDAgenteFromCodice(value);
			((IDisposable)myBiz).Dispose();
			return result;
		}

		private string GetCodiceAgenteFromID(int value)
		{
			IBizFactory factory = new BizFactory();
			IDocumentoTestataAgentiService myBiz = factory.CreateService<IDocumentoTestataAgentiService>();
			string result = myBiz.GetCodiceAgenteFromID(value);
			((IDisposable)myBiz).Dispose();
			return result;
		}

		#endregion

		#endregion

		#region Informations, DatabaseInformations

		/// <summary>
		/// Property-name strings that match the names passed to OnPropertyChanging and
		/// OnPropertyChanged, plus the entity and set names.
		/// </summary>
		public static class Informations
		{
			public const String EntityName = "DocumentoTestataProvvigioniMG";
			public const String EntitySetName = "DocumentoTestataProvvigioniMGSet";
			public const String AnnoPa23 = "AnnoPa23";
			public const String CodiceAgente = "CodiceAgente";
			public const String DittaCg18 = "DittaCg18";
			public const String FlgPers = "FlgPers";
			public const String FlgProvsosp = "FlgProvsosp";
			public const String FlgProvvar = "FlgProvvar";
			public const String FlgSt = "FlgSt";
			public const String FlgStarcred = "FlgStarcred";
			public const String FlgStenas = "FlgStenas";
			public const String IdagenteMg17 = "IdagenteMg17";
			public const String IdmediaCg99 = "IdmediaCg99";
			public const String Imponprov = "Imponprov";
			public const String ImponprovVal = "ImponprovVal";
			public const String Imporprov = "Imporprov";
			public const String ImporprovVal = "ImporprovVal";
			public const String IndPers = "IndPers";
			public const String IndSt = "IndSt";
			public const String IndTipomov = "IndTipomov";
			public const String Noteprov = "Noteprov";
			public const String NumregCo99 = "NumregCo99";
			public const String Provmedia = "Provmedia";
			public const String TrimestrePa23 = "TrimestrePa23";
			public const String Parent = "Parent";
		}

		/// <summary>
		/// Column names for table DO21_DOCTESTAPROV. CodiceAgente and Parent have no entry, so they
		/// are not mapped to a column here.
		/// </summary>
		public static class DatabaseInformations
		{
			public const String TableName = "DO21_DOCTESTAPROV";
			public const String AnnoPa23 = "DO21_ANNO_PA23";
			public const String DittaCg18 = "DO21_DITTA_CG18";
			public const String FlgPers = "DO21_FLGPERS";
			public const String FlgProvsosp = "DO21_FLGPROVSOSP";
			public const String FlgProvvar = "DO21_FLGPROVVAR";
			public const String FlgSt = "DO21_FLGST";
			public const String FlgStarcred = "DO21_FLGSTARCRED";
			public const String FlgStenas = "DO21_FLGSTENAS";
			public const String IdagenteMg17 = "DO21_IDAGENTE_MG17";
			public const String IdmediaCg99 = "DO21_IDMEDIA_CG99";
			public const String Imponprov = "DO21_IMPONPROV";
			public const String ImponprovVal = "DO21_IMPONPROV_VAL";
			public const String Imporprov = "DO21_IMPORPROV";
			public const String ImporprovVal = "DO21_IMPORPROV_VAL";
			public const String IndPers = "DO21_INDPERS";
			public const String IndSt = "DO21_INDST";
			public const String IndTipomov = "DO21_INDTIPOMOV";
			public const String Noteprov = "DO21_NOTEPROV";
			public const String NumregCo99 = "DO21_NUMREG_CO99";
			public const String Provmedia = "DO21_PROVMEDIA";
			public const String TrimestrePa23 = "DO21_TRIMESTRE_PA23";
		}
		#endregion
	}
	#endregion
}
