/*
 * Holds a reference record tied to a document heading, as a dependent child of DocumentoTestataMG.
 * Two key values, DittaCg18 and NumregCo99, are read from the parent's "Ditta" and "NumReg"
 * whenever a parent is attached, and come from local fields otherwise. The nested key class reads
 * and writes each of its five values through the owning entity, so key and entity stay aligned.
 * Equality and hashing use the same five key values plus base and optional extension checks. Two
 * static classes map property names to database column names and to the property-name strings used
 * in change notifications.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;


namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// Validation attributes for this entity come from HeadingReferenceDocumentMG_Validations
	/// through this attribute, and the static constructor registers the same pairing for
	/// TypeDescriptor-based consumers.
	/// </summary>
	[MetadataType(typeof(HeadingReferenceDocumentMG_Validations))]
	[global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
	public class HeadingReferenceDocumentMG: BaseEntity, IEntityWithTypedKey<HeadingReferenceDocumentMG.HeadingReferenceDocumentMGKey>   {
		
		private System.Nullable<System.DateTime> _datansconf;
		private System.Nullable<System.DateTime> _datansdoc;
		private System.Nullable<System.DateTime> _datavsconf;
		private System.Nullable<System.DateTime> _datavsdoc;
		/// <summary>
		/// Returned by the DittaCg18 getter only while Parent is null; when a parent is attached
		/// this holds the last copied value.
		/// </summary>
		private decimal _dittaCg18;
		private System.Nullable<System.DateTime> _fedatadoc;
		private string _feiddoc;
		private string _feidsoggetto;
		private System.Nullable<decimal> _flgNsdocbis;
		private decimal _indStipodoc;
		private decimal _indTipodoc;
		private string _notensdoc;
		private string _notevsdoc;
		private System.Nullable<decimal> _numnsdoc;
		private string _numregCo99;
		private string _numvsdoc;
		private decimal _progRif;
		private string _rifnsdoc;
		private string _rifvsdoc;
		private string _seznsdoc;
		
		static HeadingReferenceDocumentMG()
		{
			// Registering the provider transparently makes TypeDescriptor report the metadata
			// class's attributes as if declared on this type; a static constructor runs once,
			// before the type is first used.
			global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(HeadingReferenceDocumentMG), typeof(HeadingReferenceDocumentMG_Validations)), typeof(HeadingReferenceDocumentMG));
		}
		
		public HeadingReferenceDocumentMG()
		{
		}

		#region Properties
	
		#region Campi di proprietà delle propete che compongono la chiave primaria
		
		
		/// <summary>
		/// Part of the key. It is internal with a private setter because its value is normally
		/// derived from the parent heading, not set by callers.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[Mandatory()]
		[WellFormedNumber(5,0)]
		internal decimal DittaCg18
		{
			// Unboxing with (decimal) throws if the parent returns null or a boxed value of
			// another numeric type.
			get
			{
				//La chiave è vincolata al padre, se c'è uso i dati del padre
				if (this.Parent != null)
					return (decimal)this.Parent.GetPropertyValue("Ditta");
				else
					return this._dittaCg18;
			}
			// Works with the key setter without looping: the backing field is assigned before
			// CurrentKey.DittaCg18, so when the key writes the value back into this property, it
			// already equals the field and the else branch just stores it.
			private set
			{
				// With a parent attached, no change events are raised and CurrentKey is not
				// touched, because the getter returns the parent's value regardless of what is
				// stored here.
				if (!object.Equals(value, this._dittaCg18) && this.Parent == null)
				{
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.CurrentKey.DittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
				else
					this._dittaCg18 = value;
			}
		}
		
		
		/// <summary>
		/// Same pattern as DittaCg18, bound to the parent's "NumReg"; the string cast yields null
		/// rather than throwing if the parent returns null.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[Mandatory()]
		[MaxTextLength(12)]
		internal string NumregCo99
		{
			get
			{
				//La chiave è vincolata al padre, se c'è uso i dati del padre
				if (this.Parent != null)
					return (string)this.Parent.GetPropertyValue("NumReg");
				else
					return this._numregCo99;
			}
			private set
			{
				if (!object.Equals(value, this._numregCo99) && this.Parent == null)
				{
					this.OnPropertyChanging("NumregCo99");
					this._numregCo99 = value;
					this.CurrentKey.NumregCo99 = value;
					this.OnPropertyChanged("NumregCo99");
				}
				else
					this._numregCo99 = value;
			}
		}
		
		#endregion
	
		/// <summary>
		/// Each ordinary property setter follows this pattern: object.Equals guards the change, so
		/// assigning the current value, including null to null, raises neither OnPropertyChanging
		/// nor OnPropertyChanged.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datansconf
		{
			get
			{ return this._datansconf; }
			set
			{
				if (!object.Equals(value, this._datansconf))
				{
					this.OnPropertyChanging("Datansconf");
					this._datansconf = value;
					this.OnPropertyChanged("Datansconf");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datansdoc
		{
			get
			{ return this._datansdoc; }
			set
			{
				if (!object.Equals(value, this._datansdoc))
				{
					this.OnPropertyChanging("Datansdoc");
					this._datansdoc = value;
					this.OnPropertyChanged("Datansdoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datavsconf
		{
			get
			{ return this._datavsconf; }
			set
			{
				if (!object.Equals(value, this._datavsconf))
				{
					this.OnPropertyChanging("Datavsconf");
					this._datavsconf = value;
					this.OnPropertyChanged("Datavsconf");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datavsdoc
		{
			get
			{ return this._datavsdoc; }
			set
			{
				if (!object.Equals(value, this._datavsdoc))
				{
					this.OnPropertyChanging("Datavsdoc");
					this._datavsdoc = value;
					this.OnPropertyChanged("Datavsdoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Fedatadoc
		{
			get
			{ return this._fedatadoc; }
			set
			{
				if (!object.Equals(value, this._fedatadoc))
				{
					this.OnPropertyChanging("Fedatadoc");
					this._fedatadoc = value;
					this.OnPropertyChanged("Fedatadoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[MaxTextLength(40)]
		public string Feiddoc
		{
			get
			{ return this._feiddoc; }
			set
			{
				if (!object.Equals(value, this._feiddoc))
				{
					this.OnPropertyChanging("Feiddoc");
					this._feiddoc = value;
					this.OnPropertyChanged("Feiddoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[MaxTextLength(40)]
		public string Feidsoggetto
		{
			get
			{ return this._feidsoggetto; }
			set
			{
				if (!object.Equals(value, this._feidsoggetto))
				{
					this.OnPropertyChanging("Feidsoggetto");
					this._feidsoggetto = value;
					this.OnPropertyChanged("Feidsoggetto");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[WellFormedNumber(1,0)]
		public System.Nullable<decimal> FlgNsdocbis
		{
			get
			{ return this._flgNsdocbis; }
			set
			{
				if (!object.Equals(value, this._flgNsdocbis))
				{
					this.OnPropertyChanging("FlgNsdocbis");
					this._flgNsdocbis = value;
					this.OnPropertyChanged("FlgNsdocbis");
				}
			}
		}
		
			
		/// <summary>
		/// Part of the key, yet the setter does not update CurrentKey; a key with an EntityOwner
		/// reads this value through the owner, so it still sees the change.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[Mandatory()]
		[WellFormedNumber(2,0)]
		public decimal IndStipodoc
		{
			get
			{ return this._indStipodoc; }
			set
			{
				if (!object.Equals(value, this._indStipodoc))
				{
					this.OnPropertyChanging("IndStipodoc");
					this._indStipodoc = value;
					this.OnPropertyChanged("IndStipodoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[Mandatory()]
		[WellFormedNumber(2,0)]
		public decimal IndTipodoc
		{
			get
			{ return this._indTipodoc; }
			set
			{
				if (!object.Equals(value, this._indTipodoc))
				{
					this.OnPropertyChanging("IndTipodoc");
					this._indTipodoc = value;
					this.OnPropertyChanged("IndTipodoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[MaxTextLength(240)]
		public string Notensdoc
		{
			get
			{ return this._notensdoc; }
			set
			{
				if (!object.Equals(value, this._notensdoc))
				{
					this.OnPropertyChanging("Notensdoc");
					this._notensdoc = value;
					this.OnPropertyChanged("Notensdoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[MaxTextLength(240)]
		public string Notevsdoc
		{
			get
			{ return this._notevsdoc; }
			set
			{
				if (!object.Equals(value, this._notevsdoc))
				{
					this.OnPropertyChanging("Notevsdoc");
					this._notevsdoc = value;
					this.OnPropertyChanged("Notevsdoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[WellFormedNumber(7,0)]
		public System.Nullable<decimal> Numnsdoc
		{
			get
			{ return this._numnsdoc; }
			set
			{
				if (!object.Equals(value, this._numnsdoc))
				{
					this.OnPropertyChanging("Numnsdoc");
					this._numnsdoc = value;
					this.OnPropertyChanged("Numnsdoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[MaxTextLength(15)]
		public string Numvsdoc
		{
			get
			{ return this._numvsdoc; }
			set
			{
				if (!object.Equals(value, this._numvsdoc))
				{
					this.OnPropertyChanging("Numvsdoc");
					this._numvsdoc = value;
					this.OnPropertyChanged("Numvsdoc");
				}
			}
		}
		
			
		/// <summary>
		/// Part of the key, like IndStipodoc; it is compared in Equals and mixed into GetHashCode.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[Mandatory()]
		[WellFormedNumber(6,0)]
		public decimal ProgRif
		{
			get
			{ return this._progRif; }
			set
			{
				if (!object.Equals(value, this._progRif))
				{
					this.OnPropertyChanging("ProgRif");
					this._progRif = value;
					this.OnPropertyChanged("ProgRif");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[MaxTextLength(72)]
		public string Rifnsdoc
		{
			get
			{ return this._rifnsdoc; }
			set
			{
				if (!object.Equals(value, this._rifnsdoc))
				{
					this.OnPropertyChanging("Rifnsdoc");
					this._rifnsdoc = value;
					this.OnPropertyChanged("Rifnsdoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[MaxTextLength(72)]
		public string Rifvsdoc
		{
			get
			{ return this._rifvsdoc; }
			set
			{
				if (!object.Equals(value, this._rifvsdoc))
				{
					this.OnPropertyChanging("Rifvsdoc");
					this._rifvsdoc = value;
					this.OnPropertyChanged("Rifvsdoc");
				}
			}
		}
		
			
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[MaxTextLength(2)]
		public string Seznsdoc
		{
			get
			{ return this._seznsdoc; }
			set
			{
				if (!object.Equals(value, this._seznsdoc))
				{
					this.OnPropertyChanging("Seznsdoc");
					this._seznsdoc = value;
					this.OnPropertyChanged("Seznsdoc");
				}
			}
		}
		
		
		
		/// <summary>
		/// The as cast returns null if the base key is not a HeadingReferenceDocumentMGKey.
		/// </summary>
		public new HeadingReferenceDocumentMGKey CurrentKey
		{
			get { return base.CurrentKey as HeadingReferenceDocumentMGKey; }
		}
		
		/// <summary>
		/// Proprietà che rappresenta ed imposta l'entità padre.
		/// Ogni entità dipendente deve avere un padre.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public DocumentoTestataMG Parent
		{
			// The as cast returns null when ParentEntity is any other type, which makes the key
			// getters fall back to the local fields.
			get { return this.ParentEntity as DocumentoTestataMG; }
			set
			{
				if (!object.Equals(value, this.ParentEntity))
				{
					this.OnPropertyChanging("Parent");
					// ParentEntity is assigned first, so the key setters below already see a
					// non-null Parent and take their silent branch. They copy Ditta and NumReg
					// into the backing fields without events and without touching CurrentKey.
					this.ParentEntity = value;

					// Setting Parent to null leaves the backing fields holding the last copied
					// values, which the key getters then return.
					if (value != null)
					{
						//Il padre calcola la chiave da se
						this.DittaCg18 = (decimal)this.Parent.GetPropertyValue("Ditta");
						this.NumregCo99 = (string)this.Parent.GetPropertyValue("NumReg");
					}
					this.OnPropertyChanged("Parent");
				}
			}
		}

		#endregion

		
		#region Comparability

		/// <summary>
		/// The cast below assumes base.Equals returns true only for a HeadingReferenceDocumentMG;
		/// for any other type it would throw InvalidCastException.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (base.Equals(obj) == false)
				return false;

			HeadingReferenceDocumentMG other = (HeadingReferenceDocumentMG)obj;
			
			
			
			// DittaCg18 and NumregCo99 are read through their getters, so two children of
			// different parents compare by the parents' values. String != compares content, not
			// reference.
			if (this.DittaCg18 != other.DittaCg18 ||
				IndStipodoc != other.IndStipodoc ||
				IndTipodoc != other.IndTipodoc ||
				NumregCo99 != other.NumregCo99 ||
				ProgRif != other.ProgRif )
				return false;
			
			if (base.CustomEqualityEvaluationForAddedItems(other) == false)
				return false;

			// A derived class implementing ICanExtendEntityEquals gets the final say once all the
			// key values match.
			ICanExtendEntityEquals<HeadingReferenceDocumentMG> extEquals = this as ICanExtendEntityEquals<HeadingReferenceDocumentMG>;
			if (extEquals == null)
				//se la classe base è sealed NON _puà_ estendere i test di uguaglianza
				return true;
			else
				return extEquals.ExtendEquals(other);
		}


		
		/// <summary>
		/// Changing a key value or the Parent changes the hash. Keep these stable while the entity
		/// sits in a hashed collection.
		/// </summary>
		public override int GetHashCode()
		{
			//Utilizzare nomi di proprietà di tipo valore o tipo riferimento,
			//a seconda che siano parte della chiave primaria
			int value;
			// XOR ignores order, so IndStipodoc=1, IndTipodoc=2 and IndStipodoc=2, IndTipodoc=1
			// hash the same. Equal key values always yield equal hashes, as Equals requires.
			value = this.DittaCg18.GetHashCode() ^ IndStipodoc.GetHashCode() ^ IndTipodoc.GetHashCode() ^ (NumregCo99 == null ? 0 : NumregCo99.GetHashCode())^ ProgRif.GetHashCode() ;

			//verifico se esiste un'estensione della classe di Estensibilità dei due metodi
			ICanExtendEntityEquals<HeadingReferenceDocumentMG> extEquals = this as ICanExtendEntityEquals<HeadingReferenceDocumentMG>;
			if (extEquals == null)
			{
				//se la classe base è sealed NON _puà_ estendere i test di uguaglianza
				return value;
			}
			else
			{
				// The extension's hash is folded in only when the extension also takes part in
				// Equals, which keeps the two consistent.
				return value ^ extEquals.ExtendGetHashCode();
			}
		}

		/// <summary>
		/// Casting to object stops the null checks from calling this operator again. Null equals
		/// null, null never equals an instance, and every other case goes to Equals.
		/// </summary>
		public static bool operator ==(HeadingReferenceDocumentMG obj, HeadingReferenceDocumentMG other)
		{
			if ((object)obj == null)
				return ((object)other == null);
			else
				return obj.Equals(other);
		}

		public static bool operator !=(HeadingReferenceDocumentMG obj, HeadingReferenceDocumentMG other)
		{
			// Defined through == so the null handling stays in one place.
			return !(obj == other);
		}
				
		#endregion
		
		#region IEntityWithTypedKey<HeadingReferenceDocumentMGKey> Members
		
		/// <summary>
		/// Metodo che crea una nuova istanza di chiave di tipo HeadingReferenceDocumentMGKey.
		/// Non collega la chiave alla proprietà ownerEntity.
		/// Di solito usare la CurrentKey.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new HeadingReferenceDocumentMGKey();
		}

		/// <summary>
		/// Metodo che crea ed aggancia una nuova istanza di chiave di tipo HeadingReferenceDocumentMGKey
		/// passando un'entità, lgi stessa a cui e' collegata la chiave.
		/// </summary>
		/// <param name="currentEntity"></param>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The cast throws if currentEntity is not a HeadingReferenceDocumentMG.
			return new HeadingReferenceDocumentMGKey((HeadingReferenceDocumentMG)currentEntity);
		}
		
		#endregion
		
		#region HeadingReferenceDocumentMGKey
		
		/// <summary>
		/// The key is independent only without an EntityOwner. With an owner, each getter returns
		/// the owner's live value and each setter also writes to the owner, so the key's own fields
		/// are only a fallback.
		/// </summary>
		[global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
		public class HeadingReferenceDocumentMGKey: BaseKey
		{
			private decimal _dittaCg18;
			private decimal _indStipodoc;
			private decimal _indTipodoc;
			private string _numregCo99;
			private decimal _progRif;

			public HeadingReferenceDocumentMGKey() { }

			public HeadingReferenceDocumentMGKey(HeadingReferenceDocumentMG currentEntity) : base(currentEntity) { }
			
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public decimal DittaCg18
			{
				get 
				{	//Usa i dati del padre, se c'è
					// Through the owner's getter this ends at the parent's "Ditta" when the owner
					// has a parent.
					if (this.EntityOwner != null)
						return ((HeadingReferenceDocumentMG)this.EntityOwner).DittaCg18;
					else
						return this._dittaCg18;
				}
				// A nested class may call the owner's private setter. If the owner has a parent,
				// the value is stored but the owner's getter keeps returning the parent's value,
				// so the assignment has no visible effect.
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((HeadingReferenceDocumentMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public decimal IndStipodoc
			{
				get
				{
					if (this.EntityOwner != null)
						return ((HeadingReferenceDocumentMG)this.EntityOwner).IndStipodoc;
					else
						return this._indStipodoc;
				}
				// This goes through the owner's public setter, so a differing value raises the
				// owner's change notifications.
				set
				{
					this._indStipodoc = value;
					if (this.EntityOwner != null)
						((HeadingReferenceDocumentMG)this.EntityOwner).IndStipodoc = value;
				}
			}
			
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public decimal IndTipodoc
			{
				get
				{
					if (this.EntityOwner != null)
						return ((HeadingReferenceDocumentMG)this.EntityOwner).IndTipodoc;
					else
						return this._indTipodoc;
				}
				set
				{
					this._indTipodoc = value;
					if (this.EntityOwner != null)
						((HeadingReferenceDocumentMG)this.EntityOwner).IndTipodoc = value;
				}
			}
			
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public string NumregCo99
			{
				get 
				{	//Usa i dati del padre, se c'è
					// Like DittaCg18, this resolves to the parent's "NumReg" when the owner has a
					// parent.
					if (this.EntityOwner != null)
						return ((HeadingReferenceDocumentMG)this.EntityOwner).NumregCo99;
					else
						return this._numregCo99;
				}
				set
				{
					this._numregCo99 = value;
					if (this.EntityOwner != null)
						((HeadingReferenceDocumentMG)this.EntityOwner).NumregCo99 = value;
				}
			}
			
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public decimal ProgRif
			{
				get
				{
					if (this.EntityOwner != null)
						return ((HeadingReferenceDocumentMG)this.EntityOwner).ProgRif;
					else
						return this._progRif;
				}
				set
				{
					this._progRif = value;
					if (this.EntityOwner != null)
						((HeadingReferenceDocumentMG)this.EntityOwner).ProgRif = value;
				}
			}
		}
		
		#endregion
		
		#region Informazioni di database e s.i.

		/// <summary>
		/// The new modifier hides a same-named member inherited from BaseEntity. TableName names
		/// the table, and each other constant names the column for the property of the same name.
		/// </summary>
		public new static class DatabaseInformations 
		{
			public const string TableName = "DO12_DOCTESTARIF";
			public const string Datansconf = "DO12_DATANSCONF";
			public const string Datansdoc = "DO12_DATANSDOC";
			public const string Datavsconf = "DO12_DATAVSCONF";
			public const string Datavsdoc = "DO12_DATAVSDOC";
			public const string DittaCg18 = "DO12_DITTA_CG18";
			public const string Fedatadoc = "DO12_FEDATADOC";
			public const string Feiddoc = "DO12_FEIDDOC";
			public const string Feidsoggetto = "DO12_FEIDSOGGETTO";
			public const string FlgNsdocbis = "DO12_FLGNSDOCBIS";
			public const string IndStipodoc = "DO12_INDSTIPODOC";
			public const string IndTipodoc = "DO12_INDTIPODOC";
			public const string Notensdoc = "DO12_NOTENSDOC";
			public const string Notevsdoc = "DO12_NOTEVSDOC";
			public const string Numnsdoc = "DO12_NUMNSDOC";
			public const string NumregCo99 = "DO12_NUMREG_CO99";
			public const string Numvsdoc = "DO12_NUMVSDOC";
			public const string ProgRif = "DO12_PROGRIF";
			public const string Rifnsdoc = "DO12_RIFNSDOC";
			public const string Rifvsdoc = "DO12_RIFVSDOC";
			public const string Seznsdoc = "DO12_SEZNSDOC";
		}

		/// <summary>
		/// Each constant matches the string this class passes to OnPropertyChanging and
		/// OnPropertyChanged for that property. EntityName and EntitySetName name the entity and
		/// its set.
		/// </summary>
		public static new class Informations 
		{
			public const string EntityName = "HeadingReferenceDocumentMG";
			public const string EntitySetName = "HeadingReferenceDocumentMGSet";
			public const string Datansconf = "Datansconf";
			public const string Datansdoc = "Datansdoc";
			public const string Datavsconf = "Datavsconf";
			public const string Datavsdoc = "Datavsdoc";
			public const string DittaCg18 = "DittaCg18";
			public const string Fedatadoc = "Fedatadoc";
			public const string Feiddoc = "Feiddoc";
			public const string Feidsoggetto = "Feidsoggetto";
			public const string FlgNsdocbis = "FlgNsdocbis";
			public const string IndStipodoc = "IndStipodoc";
			public const string IndTipodoc = "IndTipodoc";
			public const string Notensdoc = "Notensdoc";
			public const string Notevsdoc = "Notevsdoc";
			public const string Numnsdoc = "Numnsdoc";
			public const string NumregCo99 = "NumregCo99";
			public const string Numvsdoc = "Numvsdoc";
			public const string ProgRif = "ProgRif";
			public const string Rifnsdoc = "Rifnsdoc";
			public const string Rifvsdoc = "Rifvsdoc";
			public const string Seznsdoc = "Seznsdoc";
			public const string Parent = "Parent";
		}

		#endregion
	}
}
