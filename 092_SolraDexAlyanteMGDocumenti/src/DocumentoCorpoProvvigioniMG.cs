/*
 * Defines a data-contract entity mapped to table DO32_DOCCORPOPROV, together with its four-part
 * key class. Three key parts (DittaCg18, NumregCo99, ProgRiga) come from the parent
 * DocumentoCorpoMG. Setting Parent copies them into fields, and while a parent is attached the
 * getters read them live from its Ditta, NumReg and ProgrRiga properties. The agent is held twice,
 * as the stored numeric IdagenteMg17 and the unstored CodiceAgente, and each setter looks the
 * other up through IDocumentoTestataAgentiService. An owned key reads and writes through its
 * entity, while the entity's private key setters push new values into CurrentKey. Equality and
 * hashing use the four key values plus optional extension hooks.
 */
namespace SolraDex.Alyante.MG_Documenti
{
	using System;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Services;
	using System.Linq.Expressions;
	using SolraDex.AlyCE.DomainModel.Validations;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations.Schema;

	#region Entity
	[DataContract(IsReference=true)]
	[MetadataType(typeof(DocumentoCorpoProvvigioniMG_Validations))]	
	public partial class DocumentoCorpoProvvigioniMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoProvvigioniMG.DocumentoCorpoProvvigioniMGKey>
	{
		#region Entity Metadata
		/// <summary>
		///  Classe che definisce le informazioni dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "DocumentoCorpoProvvigioniMG";
			public const string EntitySetName = EntityName + "Set";
			#region Property and relations names
			/// <summary>
			/// Property names passed to OnPropertyChanging and OnPropertyChanged; CodiceAgente and
			/// Parent have no entry in DatabaseInformations, so they map to no column.
			/// </summary>
			public const string CodiceAgente = "CodiceAgente";
			public const string Parent = "Parent";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgVarprov = "FlgVarprov";
			public const string IdagenteMg17 = "IdagenteMg17";
			public const string Imponprov = "Imponprov";
			public const string ImponprovVal = "ImponprovVal";
			public const string Imporprov = "Imporprov";
			public const string ImporprovVal = "ImporprovVal";
			public const string IndRegprov = "IndRegprov";
			public const string NumregCo99 = "NumregCo99";
			public const string Percprov = "Percprov";
			public const string ProgRiga = "ProgRiga";
			#endregion
			
		}

		/// <summary>
		///  Classe che definisce le informazioni sulla tabella/store di dati relativa all'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Column names of the table; each constant shares its name with the entity property it
			/// stores.
			/// </summary>
			public const string TableName = "DO32_DOCCORPOPROV";
			public const string DittaCg18 = "DO32_DITTA_CG18";
			public const string FlgVarprov = "DO32_FLGVARPROV";
			public const string IdagenteMg17 = "DO32_IDAGENTE_MG17";
			public const string Imponprov = "DO32_IMPONPROV";
			public const string ImponprovVal = "DO32_IMPONPROV_VAL";
			public const string Imporprov = "DO32_IMPORPROV";
			public const string ImporprovVal = "DO32_IMPORPROV_VAL";
			public const string IndRegprov = "DO32_INDREGPROV";
			public const string NumregCo99 = "DO32_NUMREG_CO99";
			public const string Percprov = "DO32_PERCPROV";
			public const string ProgRiga = "DO32_PROGRIGA";
		}
		#endregion
		#region CTor
		/// <summary>
		/// Registers a description provider so TypeDescriptor lookups on this type also return the
		/// attributes declared on DocumentoCorpoProvvigioniMG_Validations.
		/// </summary>
		static DocumentoCorpoProvvigioniMG()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoProvvigioniMG), typeof(DocumentoCorpoProvvigioniMG_Validations)), typeof(DocumentoCorpoProvvigioniMG));
		}
		
		public DocumentoCorpoProvvigioniMG()
		{

		}
		#endregion
		#region Private fields
		/// <summary>
		/// The key-part fields _dittaCg18, _numregCo99 and _progRiga are read only while no Parent
		/// is attached. _codiceAgente and _idagenteMg17 are also written directly by the PostSet
		/// methods, with no change events.
		/// </summary>
		private string _codiceAgente;
		private decimal _dittaCg18;
		private decimal _flgVarprov;
		private int _idagenteMg17;
		private decimal _imponprov;
		private decimal _imponprovVal;
		private decimal _imporprov;
		private decimal _imporprovVal;
		private decimal _indRegprov;
		private string _numregCo99;
		private decimal _percprov;
		private decimal _progRiga;
		#endregion
		#region Entity properties
		#region Not DB properties
		[DataMember()]
		[MaxTextLength(20)]
		public string CodiceAgente
		{
			get
			{
				return _codiceAgente;
			}
			set
			{
				// PropertyChanging fires before PreSet may replace the value, and PostSet
				// refreshes the id field before PropertyChanged fires, so listeners see code and
				// id already in step.
				if (!object.Equals(value, _codiceAgente))
				{
					this.OnPropertyChanging(Informations.CodiceAgente);
					this.PreSet_CodiceAgente(ref value);
					_codiceAgente = value;
					this.PostSet_CodiceAgente(value);
					this.OnPropertyChanged(Informations.CodiceAgente);
				}
			}
		}
		#region Pre/Post Set e metodi di utilità


		/// <summary>
		/// Only a zero id is replaced. With a non-empty current code, zero becomes the id the
		/// service returns for that code, so zeroing the id while a code is set brings it back,
		/// unless the lookup itself returns zero.
		/// </summary>
		private void PreSet_IdagenteMg17(ref int value)
		{
			int idAgenteFromCodice = 0;
			if (_codiceAgente != null && _codiceAgente != String.Empty)
				idAgenteFromCodice = GetIDAgenteFromCodice(_codiceAgente);
			
			
			if (value == 0 && idAgenteFromCodice != 0)
				value = idAgenteFromCodice;
			
		}
	

		/// <summary>
		/// Mirror of PreSet_IdagenteMg17: a null or empty code is replaced by the code looked up
		/// from the current nonzero id. With _idagenteMg17 = 7, assigning "" stores whatever the
		/// service returns for 7; only an empty lookup result lets the empty value through.
		/// </summary>
		private void PreSet_CodiceAgente(ref string value)
		{
			string codiceAgenteFromId = "";
			if (_idagenteMg17 != 0)
				codiceAgenteFromId = GetCodiceAgenteFromID(_idagenteMg17);
			
			
			if (value == null || value == String.Empty)
				if (codiceAgenteFromId != null && codiceAgenteFromId != String.Empty)
					value = codiceAgenteFromId;
			
		}
		
		#region PostSet metadata di sincronizzazione delle proprietà


		/// <summary>
		/// Writes the field, not the property, so IdagenteMg17's PreSet, PostSet and events do not
		/// run and the two setters cannot call each other in a loop. An empty code leaves the
		/// previous id in place.
		/// </summary>
		private void PostSet_CodiceAgente(string value)
		{
			if (value != null && value != String.Empty)
				_idagenteMg17 = GetIDAgenteFromCodice(value);
		}
		

		/// <summary>
		/// Same field-only write as PostSet_CodiceAgente; a zero id leaves the existing code
		/// untouched.
		/// </summary>
		private void PostSet_IdagenteMg17(int value)
		{
			if (value != 0)
				_codiceAgente = GetCodiceAgenteFromID(value);
		}
		#endregion
		

		/// <summary>
		/// Each lookup builds its own BizFactory and service and disposes the service before
		/// returning. A single setter call can trigger two lookups, one in PreSet and one in
		/// PostSet.
		/// </summary>
		private int GetIDAgenteFromCodice(string value)
		{
			IBizFactory bizFactory = new SolraDex.AlyCE.Biz.BizFactory();
			IDocumentoTestataAgentiService service = bizFactory.CreateService<IDocumentoTestataAgentiService>();
			int retValue = service.GetIDAgenteFromCodice(
				value
				);
			service.Dispose();
			return retValue;
		}


		private string GetCodiceAgenteFromID(int value)
		{
			IBizFactory bizFactory = new SolraDex.AlyCE.Biz.BizFactory();
			IDocumentoTestataAgentiService service = bizFactory.CreateService<IDocumentoTestataAgentiService>();
			string retValue = service.GetCodiceAgenteFromID(
				value
				);
			service.Dispose();
			return retValue;
		}

		#endregion
		#endregion
		#region "Primary Key Fields"
		/// <summary>
		///  Campo associato alla proprietà <see cref="DittaCg18"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(5, 0)]
		[DataMember()]
		internal decimal DittaCg18
		{
			private set
			{
				// Events and the CurrentKey update happen only without a parent and with a new
				// value. The field is written before the key, so when an owned key writes back
				// into this setter the values match and the else branch ends the round trip. In
				// every other case the value is stored silently; this is how the Parent setter
				// caches the parent's value.
				if (!object.Equals(value, _dittaCg18) &&
					this.Parent == null)
				{
					this.OnPropertyChanging(Informations.DittaCg18);
					_dittaCg18 = value;
					this.CurrentKey.DittaCg18 = value;
					this.OnPropertyChanged(Informations.DittaCg18);
				}
				else
				{
					_dittaCg18 = value;
				}
			}
			get
			{
				// With a parent attached the field is ignored and Ditta is read from the parent;
				// the unboxing cast requires that property to hold a decimal.
				if (this.Parent != null)
				{
					decimal tmpValue = (decimal)this.Parent.GetPropertyValue("Ditta");
					return (decimal)this.Parent.GetPropertyValue("Ditta");
				}
				else
				{
					return _dittaCg18;
				}
			}
		}
		#endregion
		#region Non Primary Fields
		/// <summary>
		///  Campo associato alla proprietà <see cref="FlgVarprov"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(1, 0)]
		[DataMember()]
		public decimal FlgVarprov
		{
			// Plain stored value, like Imponprov, ImponprovVal, Imporprov, ImporprovVal,
			// IndRegprov and Percprov: events fire only on a real change, with no sync or key
			// update.
			set
			{
				if (!object.Equals(value, _flgVarprov))
				{
					this.OnPropertyChanging(Informations.FlgVarprov);
					_flgVarprov = value;
					this.OnPropertyChanged(Informations.FlgVarprov);
				}
			}
			get
			{
				return _flgVarprov;
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="IdagenteMg17"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(10, 0)]
		[DataMember()]
		public int IdagenteMg17
		{
			set
			{
				// This key part has no Parent guard, and it runs the agent-code sync on every
				// change. It does not write CurrentKey; an owned key reads this value through the
				// entity instead.
				if (!object.Equals(value, _idagenteMg17))
				{
					this.OnPropertyChanging(Informations.IdagenteMg17);
					this.PreSet_IdagenteMg17(ref value);
					_idagenteMg17 = value;
					this.PostSet_IdagenteMg17(value);
					this.OnPropertyChanged(Informations.IdagenteMg17);
				}
			}
			get
			{
				return _idagenteMg17;
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="Imponprov"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(15, 2)]
		[DataMember()]
		public decimal Imponprov
		{
			set
			{
				if (!object.Equals(value, _imponprov))
				{
					this.OnPropertyChanging(Informations.Imponprov);
					_imponprov = value;
					this.OnPropertyChanged(Informations.Imponprov);
				}
			}
			get
			{
				return _imponprov;
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="ImponprovVal"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(15, 2)]
		[DataMember()]
		public decimal ImponprovVal
		{
			set
			{
				if (!object.Equals(value, _imponprovVal))
				{
					this.OnPropertyChanging(Informations.ImponprovVal);
					_imponprovVal = value;
					this.OnPropertyChanged(Informations.ImponprovVal);
				}
			}
			get
			{
				return _imponprovVal;
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="Imporprov"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(10, 2)]
		[DataMember()]
		public decimal Imporprov
		{
			set
			{
				if (!object.Equals(value, _imporprov))
				{
					this.OnPropertyChanging(Informations.Imporprov);
					_imporprov = value;
					this.OnPropertyChanged(Informations.Imporprov);
				}
			}
			get
			{
				return _imporprov;
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="ImporprovVal"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(15, 2)]
		[DataMember()]
		public decimal ImporprovVal
		{
			set
			{
				if (!object.Equals(value, _imporprovVal))
				{
					this.OnPropertyChanging(Informations.ImporprovVal);
					_imporprovVal = value;
					this.OnPropertyChanged(Informations.ImporprovVal);
				}
			}
			get
			{
				return _imporprovVal;
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="IndRegprov"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(2, 0)]
		[DataMember()]
		public decimal IndRegprov
		{
			set
			{
				if (!object.Equals(value, _indRegprov))
				{
					this.OnPropertyChanging(Informations.IndRegprov);
					_indRegprov = value;
					this.OnPropertyChanged(Informations.IndRegprov);
				}
			}
			get
			{
				return _indRegprov;
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="NumregCo99"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[MaxTextLength(12)]
		[DataMember()]
		internal string NumregCo99
		{
			private set
			{
				// Same pattern as DittaCg18. The string is compared with object.Equals, so a
				// change between null and a non-null string counts as a change.
				if (!object.Equals(value, _numregCo99) &&
					this.Parent == null)
				{
					this.OnPropertyChanging(Informations.NumregCo99);
					_numregCo99 = value;
					this.CurrentKey.NumregCo99 = value;
					this.OnPropertyChanged(Informations.NumregCo99);
				}
				else
				{
					_numregCo99 = value;
				}
			}
			get
			{
				// Reads NumReg from the parent; the reference cast lets a null parent value come
				// back as null.
				if (this.Parent != null)
				{
					string tmpValue = (string)this.Parent.GetPropertyValue("NumReg");
					return (string)this.Parent.GetPropertyValue("NumReg");
				}
				else
				{
					return _numregCo99;
				}
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="Percprov"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(6, 3)]
		[DataMember()]
		public decimal Percprov
		{
			set
			{
				if (!object.Equals(value, _percprov))
				{
					this.OnPropertyChanging(Informations.Percprov);
					_percprov = value;
					this.OnPropertyChanged(Informations.Percprov);
				}
			}
			get
			{
				return _percprov;
			}
		}
		
		/// <summary>
		///  Campo associato alla proprietà <see cref="ProgRiga"/> dell'entità <see cref="DocumentoCorpoProvvigioniMG"/>.
		/// </summary>
		[MandatoryAttribute()]
		[WellFormedNumber(6, 0)]
		[DataMember()]
		internal decimal ProgRiga
		{
			private set
			{
				if (!object.Equals(value, _progRiga) &&
					this.Parent == null)
				{
					this.OnPropertyChanging(Informations.ProgRiga);
					_progRiga = value;
					this.CurrentKey.ProgRiga = value;
					this.OnPropertyChanged(Informations.ProgRiga);
				}
				else
				{
					_progRiga = value;
				}
			}
			get
			{
				// The parent's property is named ProgrRiga, not ProgRiga; a typo in either string
				// breaks this lookup.
				if (this.Parent != null)
				{
					decimal tmpValue = (decimal)this.Parent.GetPropertyValue("ProgrRiga");
					return (decimal)this.Parent.GetPropertyValue("ProgrRiga");
				}
				else
				{
					return _progRiga;
				}
			}
		}
		

		
		#endregion
		#endregion
		#region Current Key
		/// <summary>
		/// Hides the base CurrentKey with a typed view of the same object. The cast succeeds only
		/// when that key is a DocumentoCorpoProvvigioniMGKey, such as one built by CreateKey.
		/// </summary>
		public new DocumentoCorpoProvvigioniMGKey CurrentKey
		{
			get
			{
				return (DocumentoCorpoProvvigioniMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		#endregion
		#region Relations
		/// <summary>
		///  Relazione correlata alla proprietà <see cref="Parent"/>.
		/// </summary>
		[DataMember()]
		public DocumentoCorpoMG Parent
		{
			internal set
			{
				// ParentEntity is assigned before the copy, so the three private setters see a
				// non-null Parent and take their silent branch: they cache the values without
				// events or key writes. Clearing the parent keeps these cached values, which the
				// getters return from then on.
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					this.OnPropertyChanging(Informations.Parent);
					((IEntity)this).ParentEntity = (IEntity)value;
					if (value != null)
					{
						this.DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
						this.NumregCo99 = (string)Parent.GetPropertyValue("NumReg");
						this.ProgRiga = (decimal)Parent.GetPropertyValue("ProgrRiga");
					}
					this.OnPropertyChanged(Informations.Parent);
				}
			}
			get
			{
				return ((IEntity)this).ParentEntity as DocumentoCorpoMG;
			}
		}
		#endregion
		#region Equality methods
		public override bool Equals(object obj)
		{
			// The direct cast below relies on base.Equals having accepted obj. The key values are
			// compared through their getters, so parent-backed parts compare the parents' current
			// values.
			if (!base.Equals(obj))
				return false;
			DocumentoCorpoProvvigioniMG other = (DocumentoCorpoProvvigioniMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18) ||
				!object.Equals(this.IdagenteMg17, other.IdagenteMg17) ||
				!object.Equals(this.NumregCo99, other.NumregCo99) ||
				!object.Equals(this.ProgRiga, other.ProgRiga))
				return false;
			// CustomEqualityEvaluationForAddedItems can still reject a match on key values, and an
			// ICanExtendEntityEquals implementation, if the partial class adds one, decides last.
			if (!CustomEqualityEvaluationForAddedItems(other))
				return false;
			ICanExtendEntityEquals<DocumentoCorpoProvvigioniMG> extendableEntity = this as ICanExtendEntityEquals<DocumentoCorpoProvvigioniMG>;
			if (extendableEntity == null)
				return true;
			return extendableEntity.ExtendEquals(other);
		}
		
		public override int GetHashCode()
		{
			// XOR of the same four values Equals compares, with a null NumregCo99 counted as 0, so
			// equal entities hash alike. Because the parts read through Parent, the hash follows
			// the parent's current values.
			int hash = this.DittaCg18.GetHashCode()
			^ this.IdagenteMg17.GetHashCode()
			^ (NumregCo99 != null ? NumregCo99.GetHashCode() : 0)
			^ this.ProgRiga.GetHashCode();
			ICanExtendEntityEquals<DocumentoCorpoProvvigioniMG> extendableEntity = this as ICanExtendEntityEquals<DocumentoCorpoProvvigioniMG>;
			if (extendableEntity == null)
				return hash;
			return hash ^ extendableEntity.ExtendGetHashCode();
		}
		
		public static bool operator ==(DocumentoCorpoProvvigioniMG obj, DocumentoCorpoProvvigioniMG other)
		{
			// The object casts stop this operator from calling itself. Two nulls are equal; null
			// and non-null are not.
			if ((object)obj == null)
				return ((object)other == null);
			return obj.Equals(other);
		}
		
		public static bool operator !=(DocumentoCorpoProvvigioniMG obj, DocumentoCorpoProvvigioniMG other)
		{
			// Defined through == so the two operators cannot disagree.
			return !(obj == other);
		}
		#endregion
		#region Entity Key
		[DataContract(IsReference=true)]
		public class DocumentoCorpoProvvigioniMGKey : BaseKey
		{
			#region Private fields
			/// <summary>
			/// Used only when the key has no EntityOwner, e.g. one from the parameterless
			/// CreateKey.
			/// </summary>
			private decimal _dittaCg18;
			private int _idagenteMg17;
			private string _numregCo99;
			private decimal _progRiga;
			#endregion
			#region Constructors
			/// <summary>
			///  Inizializza una nuova istanza della classe <see cref="DocumentoCorpoProvvigioniMGKey"/>.
			/// </summary>
			public DocumentoCorpoProvvigioniMGKey()
			{
			}
			
			/// <summary>
			///  Inizializza una nuova istanza della classe <see cref="DocumentoCorpoProvvigioniMGKey"/>.
			/// </summary>
			/// <param name="currentEntity">Entità proprietaria di questa chiave</param>
			public DocumentoCorpoProvvigioniMGKey(DocumentoCorpoProvvigioniMG currentEntity) : 
					base(currentEntity)
			{
			}
			#endregion
			#region Redirect fields
			[DataMember()]
			public decimal DittaCg18
			{
				get
				{
					// An owned key always reports the entity's value, including values read live
					// from the parent.
					if (this.EntityOwner != null)
						return ((DocumentoCorpoProvvigioniMG)this.EntityOwner).DittaCg18;
					else
						return _dittaCg18;
				}
				set
				{
					// The local copy is kept even with an owner. The write then reaches the
					// entity's private setter, which this nested class can call; that setter
					// updates this key once more and stops because the value no longer differs.
					_dittaCg18 = value;
					if (this.EntityOwner != null)
						((DocumentoCorpoProvvigioniMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			
			[DataMember()]
			public int IdagenteMg17
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoCorpoProvvigioniMG)this.EntityOwner).IdagenteMg17;
					else
						return _idagenteMg17;
				}
				set
				{
					// Writing the id through an owned key runs the entity's agent sync, so
					// CodiceAgente may change too.
					_idagenteMg17 = value;
					if (this.EntityOwner != null)
						((DocumentoCorpoProvvigioniMG)this.EntityOwner).IdagenteMg17 = value;
				}
			}
			
			[DataMember()]
			public string NumregCo99
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoCorpoProvvigioniMG)this.EntityOwner).NumregCo99;
					else
						return _numregCo99;
				}
				set
				{
					_numregCo99 = value;
					if (this.EntityOwner != null)
						((DocumentoCorpoProvvigioniMG)this.EntityOwner).NumregCo99 = value;
				}
			}
			
			[DataMember()]
			public decimal ProgRiga
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoCorpoProvvigioniMG)this.EntityOwner).ProgRiga;
					else
						return _progRiga;
				}
				set
				{
					_progRiga = value;
					if (this.EntityOwner != null)
						((DocumentoCorpoProvvigioniMG)this.EntityOwner).ProgRiga = value;
				}
			}
			#endregion
		}
		
		/// <summary>
		/// Returns an unowned key that holds its four values itself.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new DocumentoCorpoProvvigioniMGKey();
		}
		
		/// <summary>
		/// Returns a key bound to the entity, whose properties redirect to it.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new DocumentoCorpoProvvigioniMGKey((DocumentoCorpoProvvigioniMG)currentEntity);
		}
		#endregion
	}
	#endregion
}
