/*
 * Represents one row of table MG7G_PROGQTAVARIREF as an entity with change notification and
 * data-contract serialization, carrying quantity-progress data per article, deposit and lot.
 * Scalar properties hold the column values; the relation properties (lot, article, quantity data,
 * deposit, lot movement parameter), when assigned, copy codes or numbers from the related object
 * into those scalar fields through GetPropertyValue. Nine scalars form the identity: Equals,
 * GetHashCode, the == operator and the nested key class all use that same set, and the attached
 * key reads and writes through to its owning entity. Validation attributes come from a companion
 * metadata class that the static constructor registers. Two constant classes map properties to
 * database column names and to property-name strings.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    
    
    /// <summary>
    /// IsReference=true makes the data contract serializer keep object identity, so an entity
    /// reached twice through the relation properties is written once and restored as one shared
    /// instance.
    /// </summary>
    [DataContract(IsReference=true)]
    [MetadataType(typeof(ProgressivoMagazzinoPerLottoMG_Validations))]
    public  class ProgressivoMagazzinoPerLottoMG : BaseEntity, IEntityWithTypedKey<ProgressivoMagazzinoPerLottoMG.ProgressivoMagazzinoPerLottoMGKey>
    {
        static ProgressivoMagazzinoPerLottoMG()
        {
            // TypeDescriptor does not read MetadataType on its own; this registration makes
            // TypeDescriptor-based consumers see the attributes declared on
            // ProgressivoMagazzinoPerLottoMG_Validations as if they sat on this type. It runs once
            // per AppDomain, before the first instance is created or any static member is used.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ProgressivoMagazzinoPerLottoMG), typeof(ProgressivoMagazzinoPerLottoMG_Validations)), typeof(ProgressivoMagazzinoPerLottoMG));
        }
        
        /// <summary>
        /// The defaults are written straight to the backing fields, so no change notifications are
        /// raised while the entity is built.
        /// </summary>
        public ProgressivoMagazzinoPerLottoMG() : 
                base()
        {
            #region Initialization
            // Tipoprog and Tipoqta are both key parts, so a new entity starts with key values
            // Tipoprog 0 and Tipoqta 1, while the other seven key parts start at null or 0.
            this._tipoprog = ((decimal)(0));
            this._tipoqta = ((decimal)(1));
            #endregion Initialization
        }

        #region Fields
        /// <summary>
        /// Backing fields for the mapped columns. Anno, CodArtMg66, CodDepMg58, DittaCg18, IdMg7i,
        /// OpzioneMg5e, ProgMg4f, Tipoprog and Tipoqta make up the identity; the rest take no part
        /// in equality or hashing.
        /// </summary>
        private System.Decimal _anno;
        private System.String _codArtMg66;
        private System.String _codBagnomat;
        private System.String _codConfezMg96;
        private System.String _codDepMg58;
        private System.String _codLottoMg4g;
        private System.String _codPallets;
        private System.String _codProgPd14;
        private System.Decimal _dittaCg18;
        private System.Decimal _idMg7i;
        private System.String _nodorifPd0c;
        private System.String _opzioneMg5e;
        private System.Decimal _progMg4f;
        /// <summary>
        /// Scadenza and, further down, _sotprogPd14 are the only nullable non-string columns; every
        /// other decimal here starts at 0 unless the constructor sets it.
        /// </summary>
        private System.Nullable<DateTime> _scadenza;
        private System.String _sernum;
        private System.Nullable<Decimal> _sotprogPd14;
        private System.Decimal _tipoprog;
        private System.Decimal _tipoqta;
        private System.String _ubicazMg97;
        #endregion Fields
        
        #region Validations
        /// <summary>
        /// Every scalar property follows the same pattern: the getter returns the field, and the
        /// setter does nothing when the new value equals the old one, otherwise it raises
        /// OnPropertyChanging, stores the value and raises OnPropertyChanged, in that order, so
        /// listeners see the old value first and the new value afterwards.
        /// </summary>
        [DataMember]
		[Mandatory]
		[WellFormedNumber(4, 0)]
		public System.Decimal Anno
		{
			get
			{
				return this._anno;
			}
			set
			{
				// object.Equals on boxed decimals compares numeric value and ignores scale: with 5
				// stored, assigning 5.00m counts as equal, so no event fires and the stored value
				// keeps its original scale.
				if(!object.Equals(value, this._anno))
				{
					this.OnPropertyChanging("Anno");
					this._anno = value;
					this.OnPropertyChanged("Anno");
				}
			}
		}
        
        /// <summary>
        /// Besides direct assignment, this field is overwritten by the Lotto and ArticoloMG
        /// setters, and both of them set it to null when their relation is cleared.
        /// </summary>
        [DataMember]
		[MaxTextLength(25)]
		[Mandatory]
		public System.String CodArtMg66
		{
			get
			{
				return this._codArtMg66;
			}
			set
			{
				if(!object.Equals(value, this._codArtMg66))
				{
					this.OnPropertyChanging("CodArtMg66");
					this._codArtMg66 = value;
					this.OnPropertyChanged("CodArtMg66");
				}
			}
		}
        
        [DataMember]
		[MaxTextLength(25)]
		public System.String CodBagnomat
		{
			get
			{
				return this._codBagnomat;
			}
			set
			{
				if(!object.Equals(value, this._codBagnomat))
				{
					this.OnPropertyChanging("CodBagnomat");
					this._codBagnomat = value;
					this.OnPropertyChanged("CodBagnomat");
				}
			}
		}
        
        [DataMember]
		[MaxTextLength(12)]
		public System.String CodConfezMg96
		{
			get
			{
				return this._codConfezMg96;
			}
			set
			{
				if(!object.Equals(value, this._codConfezMg96))
				{
					this.OnPropertyChanging("CodConfezMg96");
					this._codConfezMg96 = value;
					this.OnPropertyChanged("CodConfezMg96");
				}
			}
		}
        
        /// <summary>
        /// The DepositoMG setter also writes this field, copying the related object's CodDep value
        /// or null.
        /// </summary>
        [DataMember]
		[MaxTextLength(2)]
		[Mandatory]
		public System.String CodDepMg58
		{
			get
			{
				return this._codDepMg58;
			}
			set
			{
				if(!object.Equals(value, this._codDepMg58))
				{
					this.OnPropertyChanging("CodDepMg58");
					this._codDepMg58 = value;
					this.OnPropertyChanged("CodDepMg58");
				}
			}
		}

        /// <summary>
        /// Internal with a private setter, so outside this class it is read-only; inside it, only
        /// the Lotto setter assigns it. It is not part of the key or of Equals, and it is still
        /// serialized as a data member.
        /// </summary>
        [DataMember]
		[MaxTextLength(25)]
        internal System.String CodLottoMg4g
		{
			get
			{
				return this._codLottoMg4g;
			}
			private set
			{
				if(!object.Equals(value, this._codLottoMg4g))
				{
					this.OnPropertyChanging("CodLottoMg4g");
					this._codLottoMg4g = value;
					this.OnPropertyChanged("CodLottoMg4g");
				}
			}
		}
        
        [DataMember]
		[MaxTextLength(25)]
		public System.String CodPallets
		{
			get
			{
				return this._codPallets;
			}
			set
			{
				if(!object.Equals(value, this._codPallets))
				{
					this.OnPropertyChanging("CodPallets");
					this._codPallets = value;
					this.OnPropertyChanged("CodPallets");
				}
			}
		}
        
        [DataMember]
		[MaxTextLength(25)]
		public System.String CodProgPd14
		{
			get
			{
				return this._codProgPd14;
			}
			set
			{
				if(!object.Equals(value, this._codProgPd14))
				{
					this.OnPropertyChanging("CodProgPd14");
					this._codProgPd14 = value;
					this.OnPropertyChanged("CodProgPd14");
				}
			}
		}
        
        [DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		public System.Decimal DittaCg18
		{
			get
			{
				return this._dittaCg18;
			}
			set
			{
				if(!object.Equals(value, this._dittaCg18))
				{
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}
        
        /// <summary>
        /// Normally filled by the DatoQuantita setter from the related object's Id, and reset to 0
        /// when that relation is cleared.
        /// </summary>
        [DataMember]
		[Mandatory]
		[WellFormedNumber(10, 0)]
		public System.Decimal IdMg7i
		{
			get
			{
				return this._idMg7i;
			}
			set
			{
				if(!object.Equals(value, this._idMg7i))
				{
					this.OnPropertyChanging("IdMg7i");
					this._idMg7i = value;
					this.OnPropertyChanged("IdMg7i");
				}
			}
		}
        
        [DataMember]
		[MaxTextLength(25)]
		public System.String NodorifPd0c
		{
			get
			{
				return this._nodorifPd0c;
			}
			set
			{
				if(!object.Equals(value, this._nodorifPd0c))
				{
					this.OnPropertyChanging("NodorifPd0c");
					this._nodorifPd0c = value;
					this.OnPropertyChanged("NodorifPd0c");
				}
			}
		}
        
        /// <summary>
        /// Written by both the Lotto and ArticoloMG setters, so its final value depends on which
        /// relation was assigned last.
        /// </summary>
        [DataMember]
		[MaxTextLength(20)]
		public System.String OpzioneMg5e
		{
			get
			{
				return this._opzioneMg5e;
			}
			set
			{
				if(!object.Equals(value, this._opzioneMg5e))
				{
					this.OnPropertyChanging("OpzioneMg5e");
					this._opzioneMg5e = value;
					this.OnPropertyChanged("OpzioneMg5e");
				}
			}
		}
        
        /// <summary>
        /// Filled by the MovimentazioneLotto setter from the related object's Prog value, and reset
        /// to 0 when that relation is cleared.
        /// </summary>
        [DataMember]
		[WellFormedNumber(5, 0)]
		[Mandatory]
		public System.Decimal ProgMg4f
		{
			get
			{
				return this._progMg4f;
			}
			set
			{
				if(!object.Equals(value, this._progMg4f))
				{
					this.OnPropertyChanging("ProgMg4f");
					this._progMg4f = value;
					this.OnPropertyChanged("ProgMg4f");
				}
			}
		}
        
        /// <summary>
        /// Nullable values box to null when empty, so assigning null over null is treated as equal
        /// and raises no events.
        /// </summary>
        [DataMember]
		public System.Nullable<DateTime> Scadenza
		{
			get
			{
				return this._scadenza;
			}
			set
			{
				if(!object.Equals(value, this._scadenza))
				{
					this.OnPropertyChanging("Scadenza");
					this._scadenza = value;
					this.OnPropertyChanged("Scadenza");
				}
			}
		}
        
        [DataMember]
		[MaxTextLength(25)]
		public System.String Sernum
		{
			get
			{
				return this._sernum;
			}
			set
			{
				if(!object.Equals(value, this._sernum))
				{
					this.OnPropertyChanging("Sernum");
					this._sernum = value;
					this.OnPropertyChanged("Sernum");
				}
			}
		}
        
        /// <summary>
        /// Nullable, so unlike the plain decimal columns it can be left empty rather than
        /// defaulting to 0.
        /// </summary>
        [DataMember]
		[WellFormedNumber(4, 0)]
		public System.Nullable<Decimal> SotprogPd14
		{
			get
			{
				return this._sotprogPd14;
			}
			set
			{
				if(!object.Equals(value, this._sotprogPd14))
				{
					this.OnPropertyChanging("SotprogPd14");
					this._sotprogPd14 = value;
					this.OnPropertyChanged("SotprogPd14");
				}
			}
		}
        
        /// <summary>
        /// Key part with default 0 from the constructor; the allowed values are tied to the range
        /// named TipoProgressivoMG.
        /// </summary>
        [DataMember]
		[MandatoryAttribute]
		[WellFormedNumber(2, 0)]
		[RangeOfValuesAttribute(RangeName="TipoProgressivoMG")]
		public System.Decimal Tipoprog
		{
			get
			{
				return this._tipoprog;
			}
			set
			{
				if(!object.Equals(value, this._tipoprog))
				{
					this.OnPropertyChanging("Tipoprog");
					this._tipoprog = value;
					this.OnPropertyChanged("Tipoprog");
				}
			}
		}
        
        /// <summary>
        /// Key part with default 1 from the constructor; the allowed values are tied to the range
        /// named TipoQuantitaMG.
        /// </summary>
        [DataMember]
		[WellFormedNumberAttribute(2, 0)]
		[RangeOfValuesAttribute(RangeName="TipoQuantitaMG")]
		[MandatoryAttribute]
		public System.Decimal Tipoqta
		{
			get
			{
				return this._tipoqta;
			}
			set
			{
				if(!object.Equals(value, this._tipoqta))
				{
					this.OnPropertyChanging("Tipoqta");
					this._tipoqta = value;
					this.OnPropertyChanged("Tipoqta");
				}
			}
		}
        
        [DataMember]
		[MaxTextLength(14)]
		public System.String UbicazMg97
		{
			get
			{
				return this._ubicazMg97;
			}
			set
			{
				if(!object.Equals(value, this._ubicazMg97))
				{
					this.OnPropertyChanging("UbicazMg97");
					this._ubicazMg97 = value;
					this.OnPropertyChanged("UbicazMg97");
				}
			}
		}
        
        /// <summary>
        /// Typed view of the key that the base class exposes through the explicitly implemented
        /// IEntityWithKey.CurrentKey.
        /// </summary>
        public ProgressivoMagazzinoPerLottoMG.ProgressivoMagazzinoPerLottoMGKey CurrentKey
		{
			get
			{
				// The cast assumes the base returns a ProgressivoMagazzinoPerLottoMGKey, which is
				// what both CreateKey overloads below produce.
				return ((ProgressivoMagazzinoPerLottoMG.ProgressivoMagazzinoPerLottoMGKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
        #endregion Validations
        
        #region Relations
        /// <summary>
        /// The related objects are stored here, but only the scalar values copied out of them take
        /// part in the key, Equals and GetHashCode.
        /// </summary>
        private AnagraficaLottoMG _lotto;

        private ArticoloMG _articoloMG;

        private DatoProgressivoMagazzinoPerLottoMG _datoQuantita;

        private DepositoMG _depositoMG;

        private ParametroMovimentazioneLottoMG _movimentazioneLotto;
		/// <summary>
		/// Assigning a lot copies three values from it; the copies run between Lotto's own Changing
		/// and Changed events, so listeners also see CodArtMg66, CodLottoMg4g and OpzioneMg5e
		/// change within that window.
		/// </summary>
		[DataMember]
		[ExternalRelation()]
		public AnagraficaLottoMG Lotto
		{
			get
			{
				return this._lotto;
			}
			set
			{
				if(!object.Equals(value, this._lotto))
				{
					this.OnPropertyChanging("Lotto");
					this._lotto = value;
                    // The field is already updated at this point, so reading Lotto below returns
                    // the new value. A GetPropertyValue result that is not a string makes the cast
                    // throw InvalidCastException after _lotto has been replaced.
                    if (value != null)
                    {
                        CodArtMg66 = (string)Lotto.GetPropertyValue("CodArtMg66");
                        // The source property is named CodLotto on the lot, while the target here
                        // is CodLottoMg4g, the only way that field is set.
                        CodLottoMg4g = (string)Lotto.GetPropertyValue("CodLotto");
                        OpzioneMg5e = (string)Lotto.GetPropertyValue("OpzioneMg5e");
                    }
                    else
                    {
                        // Clearing the lot also clears the article code and option, even if
                        // ArticoloMG is still assigned and had supplied them.
                        CodArtMg66 = null;
                        CodLottoMg4g = null;
                        OpzioneMg5e = null;
                    }
					this.OnPropertyChanged("Lotto");
				}
			}
		}
		
		/// <summary>
		/// Shares CodArtMg66 and OpzioneMg5e with Lotto. If ArticoloMG is assigned first and Lotto
		/// after it, the lot's values remain; in the reverse order, the article's values remain.
		/// </summary>
		[DataMember]
		[ExternalRelation()]
		[Mandatory]
		public ArticoloMG ArticoloMG
		{
			get
			{
				return this._articoloMG;
			}
			set
			{
				if(!object.Equals(value, this._articoloMG))
				{
					this.OnPropertyChanging("ArticoloMG");
					this._articoloMG = value;
                    if (value != null)
                    {
						// The article exposes its code as CodiceArticoloMG, a different property
						// name from the CodArtMg66 it is copied into.
						CodArtMg66 = (string)ArticoloMG.GetPropertyValue("CodiceArticoloMG");
						OpzioneMg5e = (string)ArticoloMG.GetPropertyValue("OpzioneMg5e");
                    }
                    else
                    {
						CodArtMg66 = null;
						OpzioneMg5e = null;
                    }
					this.OnPropertyChanged("ArticoloMG");
				}
			}
		}
		
		/// <summary>
		/// Supplies only IdMg7i; a null assignment resets it to 0 rather than leaving the previous
		/// id.
		/// </summary>
		[DataMember]
		[ExternalRelation()]
		[Mandatory]
		public DatoProgressivoMagazzinoPerLottoMG DatoQuantita
		{
			get
			{
				return this._datoQuantita;
			}
			set
			{
				if(!object.Equals(value, this._datoQuantita))
				{
					this.OnPropertyChanging("DatoQuantita");
					this._datoQuantita = value;
                    if (value != null)
                    {
                        // Unboxing to decimal throws InvalidCastException if Id is a boxed type
                        // other than decimal, and NullReferenceException if it is null; in both
                        // cases _datoQuantita has already been replaced.
                        IdMg7i = (decimal)DatoQuantita.GetPropertyValue("Id");
                    }
                    else
                    {
						IdMg7i = (decimal)(0);
                    }
					this.OnPropertyChanged("DatoQuantita");
				}
			}
		}
		
		/// <summary>
		/// Supplies only CodDepMg58, copied from the deposit's CodDep, or null when the deposit is
		/// cleared.
		/// </summary>
		[DataMember]
		[ExternalRelation()]
		[Mandatory]
		public DepositoMG DepositoMG
		{
			get
			{
				return this._depositoMG;
			}
			set
			{
				if(!object.Equals(value, this._depositoMG))
				{
					this.OnPropertyChanging("DepositoMG");
					this._depositoMG = value;
                    if (value != null)
                    {
						CodDepMg58 = (string)DepositoMG.GetPropertyValue("CodDep");
                    }
                    else
                    {
						CodDepMg58 = null;
                    }
					this.OnPropertyChanged("DepositoMG");
				}
			}
		}
		
		/// <summary>
		/// Supplies only ProgMg4f, copied from the related object's Prog; a null assignment sets it
		/// to 0.
		/// </summary>
		[DataMember]
		[ExternalRelation()]
		[Mandatory]
		public ParametroMovimentazioneLottoMG MovimentazioneLotto
		{
			get
			{
				return this._movimentazioneLotto;
			}
			set
			{
				if(!object.Equals(value, this._movimentazioneLotto))
				{
					this.OnPropertyChanging("MovimentazioneLotto");
					this._movimentazioneLotto = value;
                    if (value != null)
                    {
                        // Same unboxing rule as for DatoQuantita: Prog must be a boxed decimal,
                        // otherwise this line throws after the field has been assigned.
                        ProgMg4f = (decimal)MovimentazioneLotto.GetPropertyValue("Prog");
                    }
                    else
                    {
						ProgMg4f = (decimal)(0);
                    }
					this.OnPropertyChanged("MovimentazioneLotto");
				}
			}
		}
        #endregion Relations
        
        #region Load External
		/// <summary>
		/// Each SetExternal method hands a relation property name and the related entity's typed
		/// key to the base LoadExternal; the string matches the property name and the corresponding
		/// Informations constant, so renaming a relation means changing all three together.
		/// </summary>
		public void SetExternal_Lotto_FromKey(AnagraficaLottoMG.AnagraficaLottoMGKey externalKey)
		{
			this.LoadExternal("Lotto", externalKey);
		}
		
		public void SetExternal_ArticoloMG_FromKey(ArticoloMG.ArticoloMGKey externalKey)
		{
			this.LoadExternal("ArticoloMG", externalKey);
		}
		
		public void SetExternal_DatoQuantita_FromKey(DatoProgressivoMagazzinoPerLottoMG.DatoProgressivoMagazzinoPerLottoMGKey externalKey)
		{
			this.LoadExternal("DatoQuantita", externalKey);
		}
		
		public void SetExternal_DepositoMG_FromKey(DepositoMG.DepositoMGKey externalKey)
		{
			this.LoadExternal("DepositoMG", externalKey);
		}
		
		public void SetExternal_MovimentazioneLotto_FromKey(ParametroMovimentazioneLottoMG.ParametroMovimentazioneLottoMGKey externalKey)
		{
			this.LoadExternal("MovimentazioneLotto", externalKey);
		}
        #endregion Load External

        /// <summary>
        /// Equality is by identity values, not by reference: two instances with the same nine key
        /// values are equal even if Scadenza, Sernum, CodLottoMg4g or any relation differs.
        /// </summary>
        public override bool Equals(object obj)
        {
            // The base check runs first, and the cast on the next line relies on it having passed.
            if (!base.Equals(obj))
            {
                return false;
            }
            ProgressivoMagazzinoPerLottoMG other = ((ProgressivoMagazzinoPerLottoMG)(obj));
            // Compares exactly the nine fields held by the nested key class; a field added to the
            // key has to be added here and in GetHashCode too, or equal entities could hash
            // differently.
            if ((!object.Equals(this.Anno, other.Anno) || !object.Equals(this.CodArtMg66, other.CodArtMg66) || !object.Equals(this.CodDepMg58, other.CodDepMg58) || !object.Equals(this.DittaCg18, other.DittaCg18) || !object.Equals(this.IdMg7i, other.IdMg7i) || !object.Equals(this.OpzioneMg5e, other.OpzioneMg5e) || !object.Equals(this.ProgMg4f, other.ProgMg4f) || !object.Equals(this.Tipoprog, other.Tipoprog) || !object.Equals(this.Tipoqta, other.Tipoqta)))
            {
                return false;
            }
            // After the key values match, the base class gets its own say through this check
            // before the optional extension hook runs.
            if ((!this.CustomEqualityEvaluationForAddedItems(other)))
            {
                return false;
            }
            // If this instance also implements ICanExtendEntityEquals, that implementation has the
            // final word; otherwise the key comparison decides.
            ICanExtendEntityEquals<ProgressivoMagazzinoPerLottoMG> extensionObj = (this as ICanExtendEntityEquals<ProgressivoMagazzinoPerLottoMG>);
            if ((object.ReferenceEquals(extensionObj, null) == true))
            {
                return true;
            }
			return extensionObj.ExtendEquals(other);
		}
        
        /// <summary>
        /// Built from the same nine fields as Equals, so equal entities get equal hashes; changing
        /// any key field changes the hash, so key fields should not be changed while the entity
        /// sits in a hashed collection.
        /// </summary>
        public override int GetHashCode()
        {
            // XOR of the field hashes, with a null string contributing 0. Decimal hashes follow
            // value equality, so 5m and 5.00m hash the same, in line with Equals.
            int result = (((((((((this.Anno.GetHashCode() ^ ((this.CodArtMg66 != null) 
                        ? this.CodArtMg66.GetHashCode()
                        : 0)) ^ ((this.CodDepMg58 != null) 
                        ? this.CodDepMg58.GetHashCode()
                        : 0)) ^ this.DittaCg18.GetHashCode()) ^ this.IdMg7i.GetHashCode()) ^ ((this.OpzioneMg5e != null) 
                        ? this.OpzioneMg5e.GetHashCode()
                        : 0)) ^ this.ProgMg4f.GetHashCode()) ^ this.Tipoprog.GetHashCode()) ^ this.Tipoqta.GetHashCode()));
            // When the equality extension is present, its hash is mixed in, just as its
            // ExtendEquals result decides Equals.
            ICanExtendEntityEquals<ProgressivoMagazzinoPerLottoMG> extensionObj = (this as ICanExtendEntityEquals<ProgressivoMagazzinoPerLottoMG>);
            if ((object.ReferenceEquals(extensionObj, null) == true))
            {
                return result;
            }
			return (result ^ extensionObj.ExtendGetHashCode());
		}
        
        /// <summary>
        /// Two null references compare equal, and a null on the left compares unequal to any
        /// instance; otherwise the comparison goes to the overridden Equals, so the same key rules
        /// apply.
        /// </summary>
        public static bool operator ==(ProgressivoMagazzinoPerLottoMG obj, ProgressivoMagazzinoPerLottoMG other)
        {
            if ((object.ReferenceEquals(obj, null) == true))
            {
                return (object.ReferenceEquals(other, null) == true);
            }
			return obj.Equals(other);
		}
        
        public static bool operator !=(ProgressivoMagazzinoPerLottoMG obj, ProgressivoMagazzinoPerLottoMG other)
        {
			// Defined as the negation of ==, so the null handling and key rules are the same.
			return (obj == other == false);
		}
        
        /// <summary>
        /// Returns an empty key not tied to any entity; its properties read and write only its own
        /// fields.
        /// </summary>
        public override IEntityKey CreateKey()
        {
			return new ProgressivoMagazzinoPerLottoMG.ProgressivoMagazzinoPerLottoMGKey();
		}
        
        /// <summary>
        /// Passes the entity to the BaseKey constructor; when that sets EntityOwner, the key's
        /// properties read and write the entity itself instead of their own fields.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
			return new ProgressivoMagazzinoPerLottoMG.ProgressivoMagazzinoPerLottoMGKey(((ProgressivoMagazzinoPerLottoMG)(currentEntity)));
		}
        
        /// <summary>
        /// Holds the same nine identity values that Equals and GetHashCode compare, and works
        /// either standalone or as a live view of an owning entity.
        /// </summary>
        [DataContract(IsReference=true)]
        public class ProgressivoMagazzinoPerLottoMGKey : BaseKey
        {
            public ProgressivoMagazzinoPerLottoMGKey() : 
                    base()
            {
            }
            
            public ProgressivoMagazzinoPerLottoMGKey(ProgressivoMagazzinoPerLottoMG currentEntity) : 
                    base(currentEntity)
            {
            }
            
            #region Fields
            /// <summary>
            /// Local values, used only while EntityOwner is null; an attached key reads through to
            /// its owner and leaves these fields out of its getters.
            /// </summary>
            private System.Decimal _anno;
            private System.String _codArtMg66;
            private System.String _codDepMg58;
            private System.Decimal _dittaCg18;
            private System.Decimal _idMg7i;
            private System.String _opzioneMg5e;
            private System.Decimal _progMg4f;
            private System.Decimal _tipoprog;
            private System.Decimal _tipoqta;
            #endregion Fields
            #region Validations
            /// <summary>
            /// Every key property works the same way. With an owner, the getter returns the owner's
            /// value: after the owner's IdMg7i is set to 5, the key reports 5 even though its own
            /// field never changed. Without an owner, the getter returns the local field.
            /// </summary>
            [DataMember()]
            public System.Decimal Anno
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).Anno;
                    }
                    else
                    {
                        return this._anno;
                    }
                }
                // The setter always stores the local field and, if there is an owner, also writes
                // the owner's property, which raises that property's change events. If the owner
                // is removed later, the getter falls back to the last value written through the
                // key, which may differ from the entity's.
                set
                {
                    this._anno = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).Anno = value;
                    }
                }
            }
            
            [DataMember()]
            public System.String CodArtMg66
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).CodArtMg66;
                    }
                    else
                    {
                        return this._codArtMg66;
                    }
                }
                set
                {
                    this._codArtMg66 = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).CodArtMg66 = value;
                    }
                }
            }
            
            [DataMember()]
            public System.String CodDepMg58
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).CodDepMg58;
                    }
                    else
                    {
                        return this._codDepMg58;
                    }
                }
                set
                {
                    this._codDepMg58 = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).CodDepMg58 = value;
                    }
                }
            }
            
            [DataMember()]
            public System.Decimal DittaCg18
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).DittaCg18;
                    }
                    else
                    {
                        return this._dittaCg18;
                    }
                }
                set
                {
                    this._dittaCg18 = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).DittaCg18 = value;
                    }
                }
            }
            
            [DataMember()]
            public System.Decimal IdMg7i
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).IdMg7i;
                    }
                    else
                    {
                        return this._idMg7i;
                    }
                }
                set
                {
                    this._idMg7i = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).IdMg7i = value;
                    }
                }
            }
            
            [DataMember()]
            public System.String OpzioneMg5e
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).OpzioneMg5e;
                    }
                    else
                    {
                        return this._opzioneMg5e;
                    }
                }
                set
                {
                    this._opzioneMg5e = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).OpzioneMg5e = value;
                    }
                }
            }
            
            [DataMember()]
            public System.Decimal ProgMg4f
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).ProgMg4f;
                    }
                    else
                    {
                        return this._progMg4f;
                    }
                }
                set
                {
                    this._progMg4f = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).ProgMg4f = value;
                    }
                }
            }
            
            [DataMember()]
            public System.Decimal Tipoprog
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).Tipoprog;
                    }
                    else
                    {
                        return this._tipoprog;
                    }
                }
                set
                {
                    this._tipoprog = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).Tipoprog = value;
                    }
                }
            }
            
            [DataMember()]
            public System.Decimal Tipoqta
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).Tipoqta;
                    }
                    else
                    {
                        return this._tipoqta;
                    }
                }
                set
                {
                    this._tipoqta = value;
                    if ((this.EntityOwner != null))
                    {
                        ((ProgressivoMagazzinoPerLottoMG)(this.EntityOwner)).Tipoqta = value;
                    }
                }
            }
            #endregion Validations
        }
        
        /// <summary>
        /// Physical names: the table plus one column constant for each of the nineteen scalar
        /// properties, with each constant named after the property it maps.
        /// </summary>
        public static class DatabaseInformations
        {
            
            public const string TableName = "MG7G_PROGQTAVARIREF";
            
            public const string Anno = "MG7G_ANNO";
            
            public const string CodArtMg66 = "MG7G_CODART_MG66";
            
            public const string CodBagnomat = "MG7G_CODBAGNOMAT";
            
            public const string CodConfezMg96 = "MG7G_CODCONFEZ_MG96";
            
            public const string CodDepMg58 = "MG7G_CODDEP_MG58";
            
            public const string CodLottoMg4g = "MG7G_CODLOTTO_MG4G";
            
            public const string CodPallets = "MG7G_CODPALLETS";
            
            public const string CodProgPd14 = "MG7G_CODPROG_PD14";
            
            public const string DittaCg18 = "MG7G_DITTA_CG18";
            
            public const string IdMg7i = "MG7G_ID_MG7I";
            
            public const string NodorifPd0c = "MG7G_NODORIF_PD0C";
            
            public const string OpzioneMg5e = "MG7G_OPZIONE_MG5E";
            
            public const string ProgMg4f = "MG7G_PROG_MG4F";
            
            public const string Scadenza = "MG7G_SCADENZA";
            
            public const string Sernum = "MG7G_SERNUM";
            
            public const string SotprogPd14 = "MG7G_SOTPROG_PD14";
            
            public const string Tipoprog = "MG7G_TIPOPROG";
            
            public const string Tipoqta = "MG7G_TIPOQTA";
            
            public const string UbicazMg97 = "MG7G_UBICAZ_MG97";
        }
        
        /// <summary>
        /// Logical names: the entity and entity-set names, the nineteen scalar property names, and
        /// the five relation names.
        /// </summary>
        public static class Informations
        {
            
            public const string EntityName = "ProgressivoMagazzinoPerLottoMG";
            
            public const string EntitySetName = "ProgressivoMagazzinoPerLottoMGSet";
            
            public const string Anno = "Anno";
            
            public const string CodArtMg66 = "CodArtMg66";
            
            public const string CodBagnomat = "CodBagnomat";
            
            public const string CodConfezMg96 = "CodConfezMg96";
            
            public const string CodDepMg58 = "CodDepMg58";
            
            public const string CodLottoMg4g = "CodLottoMg4g";
            
            public const string CodPallets = "CodPallets";
            
            public const string CodProgPd14 = "CodProgPd14";
            
            public const string DittaCg18 = "DittaCg18";
            
            public const string IdMg7i = "IdMg7i";
            
            public const string NodorifPd0c = "NodorifPd0c";
            
            public const string OpzioneMg5e = "OpzioneMg5e";
            
            public const string ProgMg4f = "ProgMg4f";
            
            public const string Scadenza = "Scadenza";
            
            public const string Sernum = "Sernum";
            
            public const string SotprogPd14 = "SotprogPd14";
            
            public const string Tipoprog = "Tipoprog";
            
            public const string Tipoqta = "Tipoqta";
            
            public const string UbicazMg97 = "UbicazMg97";
            
            /// <summary>
            /// These five relation names match the strings passed to LoadExternal by the
            /// SetExternal methods and the property names given to OnPropertyChanging and
            /// OnPropertyChanged in the relation setters.
            /// </summary>
            public const string Lotto = "Lotto";
            
            public const string ArticoloMG = "ArticoloMG";
            
            public const string DatoQuantita = "DatoQuantita";
            
            public const string DepositoMG = "DepositoMG";
            
            public const string MovimentazioneLotto = "MovimentazioneLotto";
        }
    }
}
