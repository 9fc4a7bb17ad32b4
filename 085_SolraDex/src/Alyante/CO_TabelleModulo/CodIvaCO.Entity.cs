/*
 * Holds one row of a code table as an entity, where each public property wraps a private field.
 * Each setter does nothing when the incoming value equals the stored one; otherwise it raises a
 * changing notification, stores the value and raises a changed notification. Setting Descrizione
 * also writes the text into the DescrizioniLingua child set through a helper, using the current
 * Idprov and IdEntityWithDescriptions. Equality, hashing and the nested key all rest on CodiceIva.
 * The key reads and writes through to its owning entity. Two static classes pair each property
 * name with a column name and an entity-level name for code that builds queries or notifications
 * by string.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	/// <summary>
	/// Validation attributes are declared on the properties and also in CodIvaCO_Validations; the
	/// static constructor makes the latter visible through TypeDescriptor, so any validator that
	/// reads attributes that way sees both sets.
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(CodIvaCO_Validations))]
	public class CodIvaCO : BaseOriginalValueTrackingEntity, IEntityWithTypedKey<CodIvaCO.CodIvaCOKey>
	{
		/// <summary>
		/// Backing fields are written only by the setters or the constructor; the constructor
		/// assigns them directly, so no change notifications fire while an instance is being built.
		/// </summary>
		private decimal? _aliqivavent;
		private string _annotazioni;
		private string _codiceagr;
		private string _codiceIva;
		private decimal _codPlafond;
		private string _descrizione;
		private decimal _flgAgri;
		private decimal _flgAllclifor;
		private decimal _flgAutoue;
		private decimal _flgCorrVent;
		private decimal _flgEscludiblacklist;
		private decimal _flgIndet;
		private decimal _flgIvaedit;
		private decimal _flgMonofasersm;
		private byte _flgMossgest;
		private byte _flgMossrid;
		private decimal _flgNotvar;
		private decimal _flgSospimp;
		/// <summary>
		/// Set to 4 in the constructor and passed unchanged to the description helper on every
		/// Descrizione change; the property setter is private, so outside code cannot alter it
		/// after construction.
		/// </summary>
		private int? _idEntityWithDescriptions;
		private decimal? _idmediaCg99;
		private decimal _idprov;
		private decimal? _impostamonofasersm;
		private decimal _indtipopart;
		private decimal? _mosscodCg07;
		private decimal? _mossperc;
		private string _note;
		private decimal? _percforf;
		private decimal? _percindet;
		private decimal? _perciva;
		private decimal? _percmonofasersm;
		private decimal _tipologia;
		
		/// <summary>
		/// Created lazily by the DescrizioniLingua getter and registered with the base as a child
		/// collection; it is null only before the first access or assignment.
		/// </summary>
		private DescrizioneLinguaCOSet _descrizioniLingua;
		
		#region Ctor and static ctor
		
		static CodIvaCO()
		{
			// Runs once per type, before the first instance or static member is used. Without it,
			// attribute lookups through TypeDescriptor would not include those declared on
			// CodIvaCO_Validations.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CodIvaCO), typeof(CodIvaCO_Validations)), typeof(CodIvaCO));
		}
		
		/// <summary>
		/// Starts Tipologia at 1 so a new entity already passes its greater-than-zero rule.
		/// CodPlafond and FlgIndet are set to zero explicitly, which is the same value the fields
		/// would hold anyway.
		/// </summary>
		public CodIvaCO()
			: base()
		{
						
			_codPlafond = default(decimal);
			_flgIndet = default(decimal);
			_idEntityWithDescriptions = 4;
			_tipologia = decimal.One;
			// Goes through the internal setter, which registers the set as a child collection. The
			// field is still null at this point, so no earlier set is removed.
			DescrizioniLingua = new DescrizioneLinguaCOSet(this);
		}
		
		#endregion
		
		#region Public properties
		
		[DataMember]
        [WellFormedNumber(5, 2)]
        public decimal? Aliqivavent
        {
            get
            {
                return _aliqivavent;
            }
            set
            {
				// object.Equals boxes both sides, so two nulls count as equal. For decimals the
				// comparison is by numeric value: setting 2.50m over 2.5m is treated as no change,
				// and the stored scale stays 2.5m.
				if(!object.Equals(value, _aliqivavent))
				{
	                // The changing notification fires while the field still holds the old value,
	                // and the changed notification fires only after the new one is stored;
	                // handlers can rely on that order.
	                OnPropertyChanging("Aliqivavent");
	                _aliqivavent = value;
					
	                OnPropertyChanged("Aliqivavent");
				}
            }
        }

		[DataMember]
        [MaxTextLength(40)]
        public string Annotazioni
        {
            get
            {
                return _annotazioni;
            }
            set
            {
				if(!object.Equals(value, _annotazioni))
				{
	                OnPropertyChanging("Annotazioni");
	                _annotazioni = value;
					
	                OnPropertyChanged("Annotazioni");
				}
            }
        }

		[DataMember]
        [UpperCase]
        [MaxTextLength(4)]
        public string Codiceagr
        {
            get
            {
                return _codiceagr;
            }
            set
            {
				if(!object.Equals(value, _codiceagr))
				{
	                OnPropertyChanging("Codiceagr");
	                _codiceagr = value;
					
	                OnPropertyChanged("Codiceagr");
				}
            }
        }

		/// <summary>
		/// This value drives Equals, GetHashCode and the key. Changing it on an instance already
		/// held in a hash-based collection moves its hash, and a lookup for that instance will then
		/// miss.
		/// </summary>
		[DataMember]
        [Trim(TrimType = TrimTypes.End)]
        [UpperCase]
        [Mandatory]
        [MaxTextLength(4)]
        public string CodiceIva
        {
            get
            {
                return _codiceIva;
            }
            set
            {
				if(!object.Equals(value, _codiceIva))
				{
	                OnPropertyChanging("CodiceIva");
	                _codiceIva = value;
					
	                OnPropertyChanged("CodiceIva");
				}
            }
        }

		/// <summary>
		/// Stored as a whole number of up to two digits and limited to the values of the
		/// PlafondIvaCO range.
		/// </summary>
		[DataMember]
        [WellFormedNumber(2, 0)]
        [RangeOfValues(RangeName = "PlafondIvaCO")]
        [Mandatory]
        public decimal CodPlafond
        {
            get
            {
                return _codPlafond;
            }
            set
            {
				if(!object.Equals(value, _codPlafond))
				{
	                OnPropertyChanging("CodPlafond");
	                _codPlafond = value;
					
	                OnPropertyChanged("CodPlafond");
				}
            }
        }

		/// <summary>
		/// Sends the new text, the Idprov value current at that moment, IdEntityWithDescriptions
		/// and false to the helper. If Descrizione is set before Idprov on a new entity, the helper
		/// receives an Idprov of 0.
		/// </summary>
		private void PostSet_Descrizione(string value)
		{
			DescrizioniLinguaCOHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, this.IdEntityWithDescriptions, false);
		}

		[DataMember]
        [MaxTextLength(40)]
        [Mandatory]
        public string Descrizione
        {
            get
            {
                return _descrizione;
            }
            set
            {
				if(!object.Equals(value, _descrizione))
				{
	                OnPropertyChanging("Descrizione");
	                _descrizione = value;
					// Runs after the field is stored and before the changed notification, so
					// Descrizione listeners see the child set already updated. Assigning the same
					// text again skips both this call and the notifications.
					PostSet_Descrizione(value);
	                OnPropertyChanged("Descrizione");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public decimal FlgAgri
        {
            get
            {
                return _flgAgri;
            }
            set
            {
				if(!object.Equals(value, _flgAgri))
				{
	                OnPropertyChanging("FlgAgri");
	                _flgAgri = value;
					
	                OnPropertyChanged("FlgAgri");
				}
            }
        }

		/// <summary>
		/// Not marked as a flag like its neighbours; it is only limited to a single digit.
		/// </summary>
		[DataMember]
        [Mandatory]
        [WellFormedNumber(1, 0)]
        public decimal FlgAllclifor
        {
            get
            {
                return _flgAllclifor;
            }
            set
            {
				if(!object.Equals(value, _flgAllclifor))
				{
	                OnPropertyChanging("FlgAllclifor");
	                _flgAllclifor = value;
					
	                OnPropertyChanged("FlgAllclifor");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public decimal FlgAutoue
        {
            get
            {
                return _flgAutoue;
            }
            set
            {
				if(!object.Equals(value, _flgAutoue))
				{
	                OnPropertyChanging("FlgAutoue");
	                _flgAutoue = value;
					
	                OnPropertyChanged("FlgAutoue");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public decimal FlgCorrVent
        {
            get
            {
                return _flgCorrVent;
            }
            set
            {
				if(!object.Equals(value, _flgCorrVent))
				{
	                OnPropertyChanging("FlgCorrVent");
	                _flgCorrVent = value;
					
	                OnPropertyChanged("FlgCorrVent");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public decimal FlgEscludiblacklist
        {
            get
            {
                return _flgEscludiblacklist;
            }
            set
            {
				if(!object.Equals(value, _flgEscludiblacklist))
				{
	                OnPropertyChanging("FlgEscludiblacklist");
	                _flgEscludiblacklist = value;
					
	                OnPropertyChanged("FlgEscludiblacklist");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public decimal FlgIndet
        {
            get
            {
                return _flgIndet;
            }
            set
            {
				if(!object.Equals(value, _flgIndet))
				{
	                OnPropertyChanging("FlgIndet");
	                _flgIndet = value;
					
	                OnPropertyChanged("FlgIndet");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public decimal FlgIvaedit
        {
            get
            {
                return _flgIvaedit;
            }
            set
            {
				if(!object.Equals(value, _flgIvaedit))
				{
	                OnPropertyChanging("FlgIvaedit");
	                _flgIvaedit = value;
					
	                OnPropertyChanged("FlgIvaedit");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public decimal FlgMonofasersm
        {
            get
            {
                return _flgMonofasersm;
            }
            set
            {
				if(!object.Equals(value, _flgMonofasersm))
				{
	                OnPropertyChanging("FlgMonofasersm");
	                _flgMonofasersm = value;
					
	                OnPropertyChanged("FlgMonofasersm");
				}
            }
        }

		/// <summary>
		/// Stored as a byte, unlike the decimal flags. The unchanged-value check still compares
		/// boxed bytes by value.
		/// </summary>
		[DataMember]
        [Flag]
        [Mandatory]
        public byte FlgMossgest
        {
            get
            {
                return _flgMossgest;
            }
            set
            {
				if(!object.Equals(value, _flgMossgest))
				{
	                OnPropertyChanging("FlgMossgest");
	                _flgMossgest = value;
					
	                OnPropertyChanged("FlgMossgest");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public byte FlgMossrid
        {
            get
            {
                return _flgMossrid;
            }
            set
            {
				if(!object.Equals(value, _flgMossrid))
				{
	                OnPropertyChanging("FlgMossrid");
	                _flgMossrid = value;
					
	                OnPropertyChanged("FlgMossrid");
				}
            }
        }

		[DataMember]
        [Flag]
        [Mandatory]
        public decimal FlgNotvar
        {
            get
            {
                return _flgNotvar;
            }
            set
            {
				if(!object.Equals(value, _flgNotvar))
				{
	                OnPropertyChanging("FlgNotvar");
	                _flgNotvar = value;
					
	                OnPropertyChanged("FlgNotvar");
				}
            }
        }

		/// <summary>
		/// One digit, limited to the values of the EsigibilitaIvaCO range.
		/// </summary>
		[DataMember]
        [RangeOfValues(RangeName = "EsigibilitaIvaCO")]
        [WellFormedNumber(1, 0)]
        [Mandatory]
        public decimal FlgSospimp
        {
            get
            {
                return _flgSospimp;
            }
            set
            {
				if(!object.Equals(value, _flgSospimp))
				{
	                OnPropertyChanging("FlgSospimp");
	                _flgSospimp = value;
					
	                OnPropertyChanged("FlgSospimp");
				}
            }
        }

		/// <summary>
		/// Marked as a data member, so it is serialized with the entity. Within this class it
		/// changes only through the constructor's direct field write.
		/// </summary>
		[DataMember]
        public int? IdEntityWithDescriptions
        {
            get
            {
                return _idEntityWithDescriptions;
            }
            private set
            {
				if(!object.Equals(value, _idEntityWithDescriptions))
				{
	                OnPropertyChanging("IdEntityWithDescriptions");
	                _idEntityWithDescriptions = value;
					
	                OnPropertyChanged("IdEntityWithDescriptions");
				}
            }
        }

		[DataMember]
        [WellFormedNumber(12, 0)]
        public decimal? IdmediaCg99
        {
            get
            {
                return _idmediaCg99;
            }
            set
            {
				if(!object.Equals(value, _idmediaCg99))
				{
	                OnPropertyChanging("IdmediaCg99");
	                _idmediaCg99 = value;
					
	                OnPropertyChanged("IdmediaCg99");
				}
            }
        }

		/// <summary>
		/// Read by PostSet_Descrizione at the time Descrizione is set, so it should be assigned
		/// before the description.
		/// </summary>
		[DataMember]
        [Mandatory]
        [WellFormedNumber(18, 0)]
        public decimal Idprov
        {
            get
            {
                return _idprov;
            }
            set
            {
				if(!object.Equals(value, _idprov))
				{
	                OnPropertyChanging("Idprov");
	                _idprov = value;
					
	                OnPropertyChanged("Idprov");
				}
            }
        }

		[DataMember]
        [WellFormedNumber(13, 2)]
        public decimal? Impostamonofasersm
        {
            get
            {
                return _impostamonofasersm;
            }
            set
            {
				if(!object.Equals(value, _impostamonofasersm))
				{
	                OnPropertyChanging("Impostamonofasersm");
	                _impostamonofasersm = value;
					
	                OnPropertyChanged("Impostamonofasersm");
				}
            }
        }

		[DataMember]
        [RangeOfValues(RangeName = "TipologiaParticolareIvaCO")]
        [WellFormedNumber(2, 0)]
        [Mandatory]
        public decimal Indtipopart
        {
            get
            {
                return _indtipopart;
            }
            set
            {
				if(!object.Equals(value, _indtipopart))
				{
	                OnPropertyChanging("Indtipopart");
	                _indtipopart = value;
					
	                OnPropertyChanged("Indtipopart");
				}
            }
        }

		[DataMember]
        [WellFormedNumber(4, 0)]
        public decimal? MosscodCg07
        {
            get
            {
                return _mosscodCg07;
            }
            set
            {
				if(!object.Equals(value, _mosscodCg07))
				{
	                OnPropertyChanging("MosscodCg07");
	                _mosscodCg07 = value;
					
	                OnPropertyChanged("MosscodCg07");
				}
            }
        }

		[DataMember]
        [WellFormedNumber(5, 2)]
        public decimal? Mossperc
        {
            get
            {
                return _mossperc;
            }
            set
            {
				if(!object.Equals(value, _mossperc))
				{
	                OnPropertyChanging("Mossperc");
	                _mossperc = value;
					
	                OnPropertyChanged("Mossperc");
				}
            }
        }

		[DataMember]
        [MaxTextLength(240)]
        public string Note
        {
            get
            {
                return _note;
            }
            set
            {
				if(!object.Equals(value, _note))
				{
	                OnPropertyChanging("Note");
	                _note = value;
					
	                OnPropertyChanged("Note");
				}
            }
        }

		[DataMember]
        [WellFormedNumber(5, 2)]
        public decimal? Percforf
        {
            get
            {
                return _percforf;
            }
            set
            {
				if(!object.Equals(value, _percforf))
				{
	                OnPropertyChanging("Percforf");
	                _percforf = value;
					
	                OnPropertyChanged("Percforf");
				}
            }
        }

		[DataMember]
        [WellFormedNumber(5, 2)]
        public decimal? Percindet
        {
            get
            {
                return _percindet;
            }
            set
            {
				if(!object.Equals(value, _percindet))
				{
	                OnPropertyChanging("Percindet");
	                _percindet = value;
					
	                OnPropertyChanged("Percindet");
				}
            }
        }

		[DataMember]
        [WellFormedNumber(5, 2)]
        public decimal? Perciva
        {
            get
            {
                return _perciva;
            }
            set
            {
				if(!object.Equals(value, _perciva))
				{
	                OnPropertyChanging("Perciva");
	                _perciva = value;
					
	                OnPropertyChanged("Perciva");
				}
            }
        }

		[DataMember]
        [WellFormedNumber(5, 2)]
        public decimal? Percmonofasersm
        {
            get
            {
                return _percmonofasersm;
            }
            set
            {
				if(!object.Equals(value, _percmonofasersm))
				{
	                OnPropertyChanging("Percmonofasersm");
	                _percmonofasersm = value;
					
	                OnPropertyChanged("Percmonofasersm");
				}
            }
        }

		/// <summary>
		/// Mandatory, two digits, within the TipologiaCodIvaCO range and required to be above zero.
		/// The constructor's default of 1 meets the last rule.
		/// </summary>
		[DataMember]
        [RangeOfValues(RangeName = "TipologiaCodIvaCO")]
        [WellFormedNumber(2, 0)]
        [Mandatory]
        [CompareToZero(CompareToZeroEnum.GreaterThanZero)]
        public decimal Tipologia
        {
            get
            {
                return _tipologia;
            }
            set
            {
				if(!object.Equals(value, _tipologia))
				{
	                OnPropertyChanging("Tipologia");
	                _tipologia = value;
					
	                OnPropertyChanged("Tipologia");
				}
            }
        }		
        
        /// <summary>
        /// Typed access to the key that the base exposes through the explicit IEntityWithKey
        /// implementation; the cast assumes that key is a CodIvaCOKey.
        /// </summary>
        public CodIvaCO.CodIvaCOKey CurrentKey
		{
			get
			{
				return (CodIvaCOKey)((IEntityWithKey)this).CurrentKey;
			}
        }
        
        
		/// <summary>
		/// Marked as an internal multiple relation, which ties the description rows to this
		/// entity's lifetime.
		/// </summary>
		[InternalMultipleRelation]
		[DataMember]
		public DescrizioneLinguaCOSet DescrizioniLingua
		{
			get
			{
				// Covers any instance whose constructor did not run, as with data contract
				// deserialization, so readers never receive null.
				if(_descrizioniLingua == null) 
				{
					_descrizioniLingua = new DescrizioneLinguaCOSet(this);
					AddChildrenCollection(_descrizioniLingua);
				}
				return _descrizioniLingua;
			}
			internal set
			{
				if(!object.Equals(value, _descrizioniLingua)) 
				{
					OnPropertyChanging("DescrizioniLingua");
					// Unregisters the old set before the new one is stored and registered, so the
					// base never tracks both at once.
					if(_descrizioniLingua != null) RemoveChildrenCollection(_descrizioniLingua);
					_descrizioniLingua = value;
					AddChildrenCollection(_descrizioniLingua);
					OnPropertyChanged("DescrizioniLingua");
				}
			}
		}
		
		#endregion
		

						
		#region Equals and GetHashCode		

		/// <summary>
		/// Checks in order: base equality, then CodiceIva by ordinal string comparison, then the
		/// base hook for added items, then ExtendEquals if the runtime type implements
		/// ICanExtendEntityEquals. Two entities with codes "A1" and "a1" are unequal. Any check
		/// that fails stops the evaluation there.
		/// </summary>
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			// Reached only after base.Equals returned true; the cast depends on base equality
			// having rejected objects of other types.
			var other = (CodIvaCO)obj;
			if(!object.Equals(this.CodiceIva, other.CodiceIva)) return false;
			if (!CustomEqualityEvaluationForAddedItems(other)) return false;
			var extensible = this as ICanExtendEntityEquals<CodIvaCO>;
			if(extensible == null) return true;
			return extensible.ExtendEquals(other);
		}

		/// <summary>
		/// Matches Equals: entities with equal codes get the same hash. A null code hashes to 0.
		/// When the extension interface is present, its hash is XOR-ed in, so ExtendGetHashCode has
		/// to agree with ExtendEquals for the pair to stay consistent.
		/// </summary>
		public override int GetHashCode()
		{
			int hash = this.CodiceIva != null ? this.CodiceIva.GetHashCode() : 0;
			var extensible = this as ICanExtendEntityEquals<CodIvaCO>;
			if(extensible == null) return hash;
			return hash ^ extensible.ExtendGetHashCode();
		}

		/// <summary>
		/// Handles nulls before calling Equals: two nulls give true, and a null left side with a
		/// non-null right side gives false. A null right side is passed on to Equals.
		/// </summary>
		public static bool operator ==(CodIvaCO obj, CodIvaCO other)
		{
			if(ReferenceEquals(obj, null)) return ReferenceEquals(other, null);
			return obj.Equals(other);
		}

		public static bool operator !=(CodIvaCO obj, CodIvaCO other)
		{
			return !(obj == other);
		}
		#endregion
		
		#region Entity Key
			
		/// <summary>
		/// Returns a key with no owner entity, so its CodiceIva lives only in the key's own field.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new CodIvaCOKey();
		}

		/// <summary>
		/// Returns a key bound to the given entity; passing an entity of another type makes the
		/// cast throw.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new CodIvaCOKey((CodIvaCO)currentEntity);
		}
		
		[DataContract(IsReference = true)]
		public class CodIvaCOKey : BaseKey
		{
			/// <summary>
			/// Consulted only while the key has no owner entity; once bound, the getter ignores it.
			/// </summary>
			private string _codiceIva;
		
			public CodIvaCOKey()
				: base()
			{
			}
			
			public CodIvaCOKey(CodIvaCO currentEntity)
				: base(currentEntity)
			{
			}
			
			[DataMember]
	        public string CodiceIva
	        {
	            get
	            {
					// A bound key always reflects the entity's current code. If the entity's
					// CodiceIva changes from "X" to "Y", this getter returns "Y" without the key
					// being touched.
					if(EntityOwner != null)
					{
						return ((CodIvaCO)EntityOwner).CodiceIva;
					}
					return _codiceIva;
	            }
	            set
	            {
					// Writes both the local field and the owner's property. Through a bound key
					// the entity's setter runs, with its notifications and equality check, and an
					// unbound key keeps the value for later.
					_codiceIva = value;
					if(EntityOwner != null)
					{
						((CodIvaCO)EntityOwner).CodiceIva = value;
					}
	            }
	        }
		}
		
		#endregion
		
		/// <summary>
		/// Maps each persisted property to its column in the CG28_TABCODIVA table. CodiceIva maps
		/// to CG28_CODICE and Descrizione to CG28_DESCR; IdEntityWithDescriptions and
		/// DescrizioniLingua have no column entry.
		/// </summary>
		public static class DatabaseInformations
		{
		
			public const string TableName = "CG28_TABCODIVA";
			
			public const string Aliqivavent = "CG28_ALIQIVAVENT"; 
			public const string Annotazioni = "CG28_ANNOTAZIONI"; 
			public const string Codiceagr = "CG28_CODICEAGR"; 
			public const string CodiceIva = "CG28_CODICE"; 
			public const string CodPlafond = "CG28_CODPLAFOND"; 
			public const string Descrizione = "CG28_DESCR"; 
			public const string FlgAgri = "CG28_FLGAGRI"; 
			public const string FlgAllclifor = "CG28_FLGALLCLIFOR"; 
			public const string FlgAutoue = "CG28_FLGAUTOUE"; 
			public const string FlgCorrVent = "CG28_FLGCORRVENT"; 
			public const string FlgEscludiblacklist = "CG28_FLGESCLUDIBLACKLIST"; 
			public const string FlgIndet = "CG28_FLGINDET"; 
			public const string FlgIvaedit = "CG28_FLGIVAEDIT"; 
			public const string FlgMonofasersm = "CG28_FLGMONOFASERSM"; 
			public const string FlgMossgest = "CG28_FLGMOSSGEST"; 
			public const string FlgMossrid = "CG28_FLGMOSSRID"; 
			public const string FlgNotvar = "CG28_FLGNOTVAR"; 
			public const string FlgSospimp = "CG28_FLGSOSPIMP"; 
			public const string IdmediaCg99 = "CG28_IDMEDIA_CG99"; 
			public const string Idprov = "CG28_IDPROV"; 
			public const string Impostamonofasersm = "CG28_IMPOSTAMONOFASERSM"; 
			public const string Indtipopart = "CG28_INDTIPOPART"; 
			public const string MosscodCg07 = "CG28_MOSSCOD_CG07"; 
			public const string Mossperc = "CG28_MOSSPERC"; 
			public const string Note = "CG28_NOTE"; 
			public const string Percforf = "CG28_PERCFORF"; 
			public const string Percindet = "CG28_PERCINDET"; 
			public const string Perciva = "CG28_PERCIVA"; 
			public const string Percmonofasersm = "CG28_PERCMONOFASERSM"; 
			public const string Tipologia = "CG28_TIPOLOGIA"; 
		}

		/// <summary>
		/// Property-name strings identical to the names passed to OnPropertyChanging and
		/// OnPropertyChanged, plus the entity and set names. This list also covers
		/// IdEntityWithDescriptions and DescrizioniLingua.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "CodIvaCO";
			public const string EntitySetName = "CodIvaCOSet";
	
			public const string Aliqivavent = "Aliqivavent"; 
			public const string Annotazioni = "Annotazioni"; 
			public const string Codiceagr = "Codiceagr"; 
			public const string CodiceIva = "CodiceIva"; 
			public const string CodPlafond = "CodPlafond"; 
			public const string Descrizione = "Descrizione"; 
			public const string FlgAgri = "FlgAgri"; 
			public const string FlgAllclifor = "FlgAllclifor"; 
			public const string FlgAutoue = "FlgAutoue"; 
			public const string FlgCorrVent = "FlgCorrVent"; 
			public const string FlgEscludiblacklist = "FlgEscludiblacklist"; 
			public const string FlgIndet = "FlgIndet"; 
			public const string FlgIvaedit = "FlgIvaedit"; 
			public const string FlgMonofasersm = "FlgMonofasersm"; 
			public const string FlgMossgest = "FlgMossgest"; 
			public const string FlgMossrid = "FlgMossrid"; 
			public const string FlgNotvar = "FlgNotvar"; 
			public const string FlgSospimp = "FlgSospimp"; 
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions"; 
			public const string IdmediaCg99 = "IdmediaCg99"; 
			public const string Idprov = "Idprov"; 
			public const string Impostamonofasersm = "Impostamonofasersm"; 
			public const string Indtipopart = "Indtipopart"; 
			public const string MosscodCg07 = "MosscodCg07"; 
			public const string Mossperc = "Mossperc"; 
			public const string Note = "Note"; 
			public const string Percforf = "Percforf"; 
			public const string Percindet = "Percindet"; 
			public const string Perciva = "Perciva"; 
			public const string Percmonofasersm = "Percmonofasersm"; 
			public const string Tipologia = "Tipologia"; 
			public const string DescrizioniLingua = "DescrizioniLingua";
		}
	}	
}
