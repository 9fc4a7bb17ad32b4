#pragma warning disable 1591 // .NET XML Comments
namespace SolraDex.Alyante.PD_TabelleModulo {
    using System;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Shared.Messages;
    using ErrorMessages = SolraDex.AlyCE.Shared.Messages.ErrorMessages;
    using DomainMessageKeys = SolraDex.AlyCE.Shared.Contracts.DomainMessageKeys;
    using Resources = SolraDex.Alyante.PD_TabelleModulo.Resources;


    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    [MetadataType(typeof(TurnoLavoroDipendentePD_Validations))]
    [DataContract(IsReference = true)]
    public class TurnoLavoroDipendentePD : BaseEntity, IEntityWithTypedKey<TurnoLavoroDipendentePD.TurnoLavoroDipendentePDKey> {
        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// The table name is 'PD1R_TURNIQUALDIP'.
            /// </summary>
    		public const string TableName = "PD1R_TURNIQUALDIP";
            /// <summary>
            /// The field name is 'PD1R_CODDIP_PD06'.
            /// </summary>
    		public const string CodDipPd06 = "PD1R_CODDIP_PD06";
            /// <summary>
            /// The field name is 'PD1R_CODQUAL_PD04'.
            /// </summary>
    		public const string CodQualPd04 = "PD1R_CODQUAL_PD04";
            /// <summary>
            /// The field name is 'PD1R_DATAFINVAL'.
            /// </summary>
    		public const string Datafinval = "PD1R_DATAFINVAL";
            /// <summary>
            /// The field name is 'PD1R_DATAINIVAL'.
            /// </summary>
    		public const string Datainival = "PD1R_DATAINIVAL";
            /// <summary>
            /// The field name is 'PD1R_DITTA_CG18'.
            /// </summary>
    		public const string DittaCg18 = "PD1R_DITTA_CG18";
            /// <summary>
            /// The field name is 'PD1R_ID'.
            /// </summary>
    		public const string Id = "PD1R_ID";
            /// <summary>
            /// The field name is 'PD1R_INDGIORNO'.
            /// </summary>
    		public const string IndGiorno = "PD1R_INDGIORNO";
            /// <summary>
            /// The field name is 'PD1R_TURNO_PD09'.
            /// </summary>
    		public const string TurnoPd09 = "PD1R_TURNO_PD09";
        }

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        public new static class Informations
        {
            /// <summary>
            /// The entity name is 'TurnoLavoroDipendentePD'.
            /// </summary>
    		public const string EntityName = "TurnoLavoroDipendentePD";
            /// <summary>
            /// The entity set name is 'TurnoLavoroDipendentePDSet'.
            /// </summary>
    		public const string EntitySetName = "TurnoLavoroDipendentePDSet";
            /// <summary>
            /// The property name is 'CodDipPd06'.
            /// </summary>
    		public const string CodDipPd06 = "CodDipPd06";
            /// <summary>
            /// The property name is 'CodQualPd04'.
            /// </summary>
    		public const string CodQualPd04 = "CodQualPd04";
            /// <summary>
            /// The property name is 'Datafinval'.
            /// </summary>
    		public const string Datafinval = "Datafinval";
            /// <summary>
            /// The property name is 'Datainival'.
            /// </summary>
    		public const string Datainival = "Datainival";
            /// <summary>
            /// The property name is 'DittaCg18'.
            /// </summary>
    		public const string DittaCg18 = "DittaCg18";
            /// <summary>
            /// The property name is 'Id'.
            /// </summary>
    		public const string Id = "Id";
            /// <summary>
            /// The property name is 'IndGiorno'.
            /// </summary>
    		public const string IndGiorno = "IndGiorno";
            /// <summary>
            /// The property name is 'TurnoPd09'.
            /// </summary>
    		public const string TurnoPd09 = "TurnoPd09";
            /// <summary>
            /// The property name is 'AnagraficaTurnoPD'.
            /// </summary>
    		public const string AnagraficaTurnoPD = "AnagraficaTurnoPD";
            /// <summary>
            /// The property name is 'DipendentePD'.
            /// </summary>
    		public const string DipendentePD = "DipendentePD";
            /// <summary>
            /// The property name is 'QualificaPD'.
            /// </summary>
    		public const string QualificaPD = "QualificaPD";
        }

        static TurnoLavoroDipendentePD() {
            // Registers the buddy metadata type with TypeDescriptor, so attribute lookups on this
            // entity also see those in TurnoLavoroDipendentePD_Validations. As a static
            // constructor, this runs once before the type is first used.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(TurnoLavoroDipendentePD), typeof(TurnoLavoroDipendentePD_Validations)), typeof(TurnoLavoroDipendentePD));


        }
    		private string _codDipPd06;
    		private string _codQualPd04;
    		private DateTime _datafinval;
    		private DateTime _datainival;
    		private decimal _dittaCg18;
    		private int _id;
    		private byte _indGiorno;
    		private decimal _turnoPd09;
    		private AnagraficaTurnoPD _anagraficaTurnoPD;
    		private DipendentePD _dipendentePD;
    		private QualificaPD _qualificaPD;

        /// <summary>
        /// Default Constructor
        /// </summary>
        public TurnoLavoroDipendentePD() {
            // The value has Kind Unspecified, so it reads 1753-01-01 00:00 whatever the
            // machine's time zone.
            this._datafinval = new DateTime(1753, 1, 1);
            this._datainival = new DateTime(1753, 1, 1);
        }

    	/// <summary>
    	/// No Metadata Documentation available.
    	/// </summary>
    	[DataMember()]
    	[MaxTextLengthAttribute(5)]
    	[UpperCaseAttribute()]
    	internal string CodDipPd06 {
    		get {
    			return this._codDipPd06;
    		}
    		private set {
    			// The value comparison skips the notifications when the same string is assigned
    			// again. The same pattern guards every setter below.
    			if ((object.Equals(value, this._codDipPd06) == false)) {
    				this.OnPropertyChanging("CodDipPd06");
    				this._codDipPd06 = value;
    				this.OnPropertyChanged("CodDipPd06");
    			}
    		}
    	}

    	/// <summary>
    	/// No Metadata Documentation available.
    	/// </summary>
    	[DataMember()]
    	[MaxTextLengthAttribute(5)]
    	[UpperCaseAttribute()]
    	internal string CodQualPd04 {
    		get {
    			return this._codQualPd04;
    		}
    		private set {
    			if ((object.Equals(value, this._codQualPd04) == false)) {
    				this.OnPropertyChanging("CodQualPd04");
    				this._codQualPd04 = value;
    				this.OnPropertyChanged("CodQualPd04");
    			}
    		}
    	}

    	/// <summary>
    	/// No Metadata Documentation available.
    	/// </summary>
    	[DataMember()]
    	[MandatoryAttribute()]
    	public DateTime Datafinval {
    		get {
    			return this._datafinval;
    		}
    		set {
    			if ((object.Equals(value, this._datafinval) == false)) {
    				this.OnPropertyChanging("Datafinval");
    				this._datafinval = value;
    				this.OnPropertyChanged("Datafinval");
    			}
    		}
    	}

    	/// <summary>
    	/// No Metadata Documentation available.
    	/// </summary>
    	[DataMember()]
    	[MandatoryAttribute()]
    	public DateTime Datainival {
    		get {
    			return this._datainival;
    		}
    		set {
    			if ((object.Equals(value, this._datainival) == false)) {
    				this.OnPropertyChanging("Datainival");
    				this._datainival = value;
    				this.OnPropertyChanged("Datainival");
    			}
    		}
    	}

    	/// <summary>
    	/// No Metadata Documentation available.
    	/// </summary>
    	[DataMember()]
    	[MandatoryAttribute()]
    	[WellFormedNumberAttribute(5, 0)]
    	internal decimal DittaCg18 {
    		get {
    			return this._dittaCg18;
    		}
    		private set {
    			if ((object.Equals(value, this._dittaCg18) == false)) {
    				this.OnPropertyChanging("DittaCg18");
    				this._dittaCg18 = value;
    				this.OnPropertyChanged("DittaCg18");
    			}
    		}
    	}

    	/// <summary>
    	/// No Metadata Documentation available.
    	/// </summary>
    	[DataMember()]
    	[MandatoryAttribute()]
    	[WellFormedNumberAttribute(10, 0)]
    	public int Id {
    		get {
    			return this._id;
    		}
    		set {
    			if ((object.Equals(value, this._id) == false)) {
    				this.OnPropertyChanging("Id");
    				this._id = value;
    				this.OnPropertyChanged("Id");
    			}
    		}
    	}

    	/// <summary>
    	/// No Metadata Documentation available.
    	/// </summary>
    	[DataMember()]
    	[MandatoryAttribute()]
    	[RangeOfValuesAttribute(RangeName = "GiorniSettimanaPD")]
    	public byte IndGiorno {
    		get {
    			return this._indGiorno;
    		}
    		set {
    			if ((object.Equals(value, this._indGiorno) == false)) {
    				this.OnPropertyChanging("IndGiorno");
    				this._indGiorno = value;
    				this.OnPropertyChanged("IndGiorno");
    			}
    		}
    	}

    	/// <summary>
    	/// No Metadata Documentation available.
    	/// </summary>
    	[DataMember()]
    	[MandatoryAttribute()]
    	[WellFormedNumberAttribute(5, 0)]
    	internal decimal TurnoPd09 {
    		get {
    			return this._turnoPd09;
    		}
    		private set {
    			if ((object.Equals(value, this._turnoPd09) == false)) {
    				this.OnPropertyChanging("TurnoPd09");
    				this._turnoPd09 = value;
    				this.OnPropertyChanged("TurnoPd09");
    			}
    		}
    	}

        /// <summary>
        /// Represents the instance's key
        /// </summary>
        public TurnoLavoroDipendentePDKey CurrentKey {
            get {
                // The cast holds only while CreateKey returns a TurnoLavoroDipendentePDKey. Any
                // other key type throws InvalidCastException here.
                return ((TurnoLavoroDipendentePD.TurnoLavoroDipendentePDKey)(((IEntityWithKey)(this)).CurrentKey));
            }
        }

    	/// <summary>
    	/// The referenced 'AnagraficaTurnoPD' entity.
    	/// </summary>
    	[DataMember()]
    	[ExternalRelation()]
    	[MandatoryAttribute()]
    	public AnagraficaTurnoPD AnagraficaTurnoPD {
    		get {
    			return _anagraficaTurnoPD;
    		}
    		set {
    			if ((object.Equals(value, this._anagraficaTurnoPD) == false)) {
    				this.OnPropertyChanging("AnagraficaTurnoPD");
    				this._anagraficaTurnoPD = value;
                    if ((value != default(AnagraficaTurnoPD)))
                    {
                        // This is an unboxing cast. The linked record's "Turno" value must be a
                        // boxed decimal, or this throws InvalidCastException. The code is written
                        // inside the AnagraficaTurnoPD change notifications, so its own
                        // notifications fire in between.
                        TurnoPd09 = (decimal)this.AnagraficaTurnoPD.GetPropertyValue("Turno");
                    }
                    else
                    {
                        // A null shift resets the code to 0, even though AnagraficaTurnoPD is
                        // marked mandatory.
                        TurnoPd09 = new decimal(0);
                    }
    				this.OnPropertyChanged("AnagraficaTurnoPD");
    			}
    		}
    	}

    	/// <summary>
    	/// The referenced 'DipendentePD' entity.
    	/// </summary>
    	[DataMember()]
    	[ExternalRelation()]
    	public DipendentePD DipendentePD {
    		get {
    			return _dipendentePD;
    		}
    		set {
    			if ((object.Equals(value, this._dipendentePD) == false)) {
    				this.OnPropertyChanging("DipendentePD");
                    // Runs after OnPropertyChanging but before the field is stored. A non-null
                    // employee clears QualificaPD first, so listeners see the qualification and
                    // its code drop before the employee link and CodDipPd06 arrive.
                    PreSet_DipendentePD(ref value);
    				this._dipendentePD = value;
                    if ((value != default(DipendentePD)))
                    {
                        // A null "CodDip" passes through the cast and leaves the code null.
                        // CodDipPd06 has a private setter, so it only changes through this link.
                        CodDipPd06 = (string)this.DipendentePD.GetPropertyValue("CodDip");
                    }
                    else
                    {
                        CodDipPd06 = default(string);
                    }
    				this.OnPropertyChanged("DipendentePD");
    			}
    		}
    	}

    	/// <summary>
    	/// The referenced 'QualificaPD' entity.
    	/// </summary>
    	[DataMember()]
    	[ExternalRelation()]
    	public QualificaPD QualificaPD {
    		get {
    			return _qualificaPD;
    		}
    		set {
    			if ((object.Equals(value, this._qualificaPD) == false)) {
    				this.OnPropertyChanging("QualificaPD");
                    PreSet_QualificaPD(ref value);
    				this._qualificaPD = value;
                    if ((value != default(QualificaPD)))
                    {
                        // A null "CodQual" passes through the cast and leaves the code null.
                        // CodQualPd04 is only set from this link.
                        CodQualPd04 = (string)this.QualificaPD.GetPropertyValue("CodQual");
                    }
                    else
                    {
                        CodQualPd04 = default(string);
                    }
    				this.OnPropertyChanged("QualificaPD");
    			}
    		}
    	}

        /// <summary>
        /// A selected employee excludes the qualification.
        /// </summary>
        private void PreSet_DipendentePD(ref DipendentePD value)
        {
            // Clearing the employee must not touch the qualification. Without this return, setting
            // either link to null would also wipe the other one.
            if ((value == default(DipendentePD)))
                return;
            // This reenters the QualificaPD setter with null. PreSet_QualificaPD returns at once
            // on null, so the two setters never call each other in a loop. If the qualification is
            // already null, the equality check stops the call with no notifications.
            this.QualificaPD = null;
        }

        /// <summary>
        /// A selected qualification excludes the employee.
        /// </summary>
        private void PreSet_QualificaPD(ref QualificaPD value)
        {
            // Same rule as for the employee: only a non-null qualification excludes the employee.
            if ((value == default(QualificaPD)))
                return;
            this.DipendentePD = null;
        }

        /// <summary>
        /// Sets the current external AnagraficaTurnoPD value
        /// </summary>
        public void SetExternal_AnagraficaTurnoPD_FromKey(AnagraficaTurnoPD.AnagraficaTurnoPDKey externalKey)
        {
            LoadExternal("AnagraficaTurnoPD", externalKey);
        }
        /// <summary>
        /// Sets the current external DipendentePD value
        /// </summary>
        public void SetExternal_DipendentePD_FromKey(DipendentePD.DipendentePDKey externalKey)
        {
            LoadExternal("DipendentePD", externalKey);
        }
        /// <summary>
        /// Sets the current external QualificaPD value
        /// </summary>
        public void SetExternal_QualificaPD_FromKey(QualificaPD.QualificaPDKey externalKey)
        {
            LoadExternal("QualificaPD", externalKey);
        }


        /// <summary>
        /// The EntityKey for the TurnoLavoroDipendentePD's instances.
        /// </summary>
        [DataContract(IsReference = true)]
        public class TurnoLavoroDipendentePDKey : BaseKey
        {

            #region Default Constructors
            public TurnoLavoroDipendentePDKey() : 
                    base() {
            }

            public TurnoLavoroDipendentePDKey(TurnoLavoroDipendentePD currentEntity) : 
                    base(currentEntity) {


            }
            #endregion

    
    		private int _id;

            [DataMember()]
            public int Id {
                get {
                    // While attached, the key reads the entity's Id, so it follows later changes
                    // to the entity. A detached key returns its own copy.
                    if ((this.EntityOwner != null)) {
                        return ((TurnoLavoroDipendentePD)(this.EntityOwner)).Id;
                    }
                    return this._id;
                }
                set {
                    // The local copy is written even when attached, so the value survives if the
                    // owner is later detached.
                    this._id = value;
                    if ((this.EntityOwner != null)) {
                        ((TurnoLavoroDipendentePD)(this.EntityOwner)).Id = value;
                    }
                }
            }
        }
        
        public override bool Equals(object obj) {
            if ((base.Equals(obj) == false))
                return false;

            // The cast assumes obj is a TurnoLavoroDipendentePD whenever base.Equals accepted it.
            // Any other type would throw InvalidCastException here.
            TurnoLavoroDipendentePD objTurnoLavoroDipendentePD = ((TurnoLavoroDipendentePD)(obj));
            // Identity is the Id alone. The codes, dates and links take no part in the comparison.
            if ((object.Equals(this.Id, objTurnoLavoroDipendentePD.Id) == false))
    				return false;
            if ((this.CustomEqualityEvaluationForAddedItems(objTurnoLavoroDipendentePD) == false))
                return false;

            // With no extension interface, equality ends at the Id and the added-item check.
            ICanExtendEntityEquals<TurnoLavoroDipendentePD> typedThis = (this as ICanExtendEntityEquals<TurnoLavoroDipendentePD>);
            if ((typedThis == null))
                return true;

            return typedThis.ExtendEquals(objTurnoLavoroDipendentePD);
        }

        public override int GetHashCode() {
            // Hashes only what Equals compares, so equal entities share a hash. If Id changes
            // while the entity sits in a hashed collection, it can no longer be found there.
            int hashCode = this.Id.GetHashCode();

            ICanExtendEntityEquals<TurnoLavoroDipendentePD> typedThis = (this as ICanExtendEntityEquals<TurnoLavoroDipendentePD>);
            if ((typedThis == null))
                return hashCode;
            // An extension must give equal hashes for objects its ExtendEquals treats as equal.
            return (hashCode ^ typedThis.ExtendGetHashCode());
        }

        public static bool operator ==(TurnoLavoroDipendentePD obj, TurnoLavoroDipendentePD other) {
            // The cast to object compares references, so the check does not re-enter this
            // operator. Two nulls are equal, and a null left side never equals a non-null right
            // side.
            if (((object)obj == null))
                return ((object)other == null);

            // A null right side reaches Equals, which decides through base.Equals.
            return obj.Equals(other);
        }

        public static bool operator !=(TurnoLavoroDipendentePD obj, TurnoLavoroDipendentePD other) {
            // Defined through == so the two operators always give opposite answers.
            return (obj == other) == false;
        }

        public override IEntityKey CreateKey() {
            // Creates a detached key whose Id lives in the key itself.
            return new TurnoLavoroDipendentePDKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity) {
            // Creates a key bound to the given entity. currentEntity must be a
            // TurnoLavoroDipendentePD, or the cast throws.
            return new TurnoLavoroDipendentePD.TurnoLavoroDipendentePDKey(((TurnoLavoroDipendentePD)(currentEntity)));
        }
        
    }
}

#pragma warning restore 1591 // .NET XML Comments
