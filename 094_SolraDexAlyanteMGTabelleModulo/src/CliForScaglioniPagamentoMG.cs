using System;
using System.ComponentModel;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Class CliForScaglioniPagamentoMG
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(CliForScaglioniPagamentoMG_Validations))]
    public class CliForScaglioniPagamentoMG : BaseEntity
    , IEntityWithTypedKey<CliForScaglioniPagamentoMG.CliForScaglioniPagamentoMGKey>
    {

        #region Constructors

        /// <summary>
        /// Registers CliForScaglioniPagamentoMG_Validations as metadata once per type.
        /// TypeDescriptor-based readers then see the validation attributes declared there as if
        /// they were on this class.
        /// </summary>
        static CliForScaglioniPagamentoMG()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForScaglioniPagamentoMG), typeof(CliForScaglioniPagamentoMG_Validations)), typeof(CliForScaglioniPagamentoMG));
        }
        /// <summary>
        /// Default constructor of entity type CliForScaglioniPagamentoMG
        /// </summary>
        public CliForScaglioniPagamentoMG()
            : base()
        {
        }
        #endregion
        #region Properties

        /// <summary>
        /// Information about mapping for Aimpdoc (MG20_AIMPDOC)
        /// </summary>
        [DataMember]
        [WellFormedNumber(15, 2)]
        public decimal? Aimpdoc
        {
            get
            {
                return _aimpdoc;
            }
            set
            {
                // Boxed nullable decimals compare by value, so null to null or 1 to 1.00 raises no
                // notification and keeps the old scale.
                if (!object.Equals(value, _aimpdoc))
                {
                    OnPropertyChanging(Informations.Aimpdoc);
                    _aimpdoc = value;
                    OnPropertyChanged(Informations.Aimpdoc);
                }
            }
        }
        private decimal? _aimpdoc;

        /// <summary>
        /// Cliforcg44 parte della chiave. <br />
        /// Information about mapping for Cliforcg44 (MG20_CLIFOR_CG44)
        /// </summary>
        [DataMember]
        [WellFormedNumber(8, 0)]
        [Mandatory]
        internal decimal CliforCg44
        {
            get
            {
                // While a Parent is attached, this key part always comes from the parent, so it
                // cannot diverge from it. The unboxing cast throws if the parent's value is null
                // or is not a boxed decimal.
                if ((Parent != null))
                {
                    return ((decimal)(Parent.GetPropertyValue("CliforCg44")));
                }
                return _cliforCg44;
            }

            private set
            {
                // Notification and key update happen only when the value changes and no Parent is
                // attached. With a Parent, the else branch stores the value silently. The getter
                // ignores the field until Parent is null again, and then the stored value becomes
                // visible.
                if (!(object.Equals(value, _cliforCg44)
                            || ((Parent != null))))
                {
                    OnPropertyChanging(Informations.CliforCg44);
                    // The field must hold the new value before the key is updated. A key bound to
                    // this entity writes the value back through this setter, which then sees an
                    // equal value, takes the else branch and stops instead of recursing.
                    _cliforCg44 = value;

                    var currentKey = (CliForScaglioniPagamentoMGKey)((IEntityWithKey)this).CurrentKey;
                    currentKey.CliforCg44 = value;
                    OnPropertyChanged(Informations.CliforCg44);
                }

                else 
                {
                    _cliforCg44 = value;
                }
            }
        }
        private decimal _cliforCg44;

        /// <summary>
        /// Codpagcg62 identifica il codice di pagamento (uno) di riferimento per la creazione di<br />
        /// una tranche di uno scaglione di pagamento. <br />
        /// Information about mapping for CodPagCg62 (MG20_CODPAG_CG62)
        /// </summary>
        [DataMember]
        [MaxTextLength(6)]
        internal string CodPagCg62
        {
            get
            {
                return _codPagCg62;
            }
            private set
            {
                if (!object.Equals(value, _codPagCg62))
                {
                    OnPropertyChanging(Informations.CodPagCg62);
                    _codPagCg62 = value;
                    OnPropertyChanged(Informations.CodPagCg62);
                }
            }
        }
        private string _codPagCg62;

        /// <summary>
        /// Codscagl parte della chiave. <br />
        /// Information about mapping for CodScagl (MG20_CODSCAGL)
        /// </summary>
        [DataMember]
        [WellFormedNumber(2, 0)]
        [Mandatory]
        public decimal CodScagl
        {
            get
            {
                return _codScagl;
            }
            set
            {
                // No key update here, unlike the parent-derived parts: a key bound to this entity
                // reads CodScagl straight from the entity.
                if (!object.Equals(value, _codScagl))
                {
                    OnPropertyChanging(Informations.CodScagl);
                    _codScagl = value;

                    OnPropertyChanged(Informations.CodScagl);
                }
            }
        }
        private decimal _codScagl;

        /// <summary>
        /// Dittacg18 parte della chiave. <br />
        /// Information about mapping for DittaCg18 (MG20_DITTA_CG18)
        /// </summary>
        [DataMember]
        [WellFormedNumber(5, 0)]
        [Mandatory]
        internal decimal DittaCg18
        {
            get
            {
                // Same rule as CliforCg44: the parent's value wins while a Parent is attached.
                if ((Parent != null))
                {
                    return ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                }
                return _dittaCg18;
            }

            private set
            {
                // Same condition as CliforCg44: silent store while a Parent is attached.
                if (!(object.Equals(value, _dittaCg18)
                            || ((Parent != null))))
                {
                    OnPropertyChanging(Informations.DittaCg18);
                    // Assigned before the key update so the write-back from a bound key finds an
                    // equal value and stops.
                    _dittaCg18 = value;

                    var currentKey = (CliForScaglioniPagamentoMGKey)((IEntityWithKey)this).CurrentKey;
                    currentKey.DittaCg18 = value;
                    OnPropertyChanged(Informations.DittaCg18);
                }

                else 
                {
                    _dittaCg18 = value;
                }
            }
        }
        private decimal _dittaCg18;

        /// <summary>
        /// Information about mapping for IdmediaCg99 (MG20_IDMEDIA_CG99)
        /// </summary>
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
                if (!object.Equals(value, _idmediaCg99))
                {
                    OnPropertyChanging(Informations.IdmediaCg99);
                    _idmediaCg99 = value;
                    OnPropertyChanged(Informations.IdmediaCg99);
                }
            }
        }
        private decimal? _idmediaCg99;

        /// <summary>
        /// Indicatore partita. <br />
        /// Information about mapping for IndPagpart (MG20_INDPAGPART)
        /// </summary>
        [DataMember]
        [WellFormedNumber(2, 0)]
        [Mandatory]
        public decimal IndPagpart
        {
            get
            {
                return _indPagpart;
            }
            set
            {
                if (!object.Equals(value, _indPagpart))
                {
                    OnPropertyChanging(Informations.IndPagpart);
                    _indPagpart = value;
                    OnPropertyChanged(Informations.IndPagpart);
                }
            }
        }
        private decimal _indPagpart;

        /// <summary>
        /// Tipocfcg44 parte della chiave. <br />
        /// Information about mapping for TipocfCg44 (MG20_TIPOCF_CG44)
        /// </summary>
        [DataMember]
        [WellFormedNumber(1, 0)]
        [Mandatory]
        internal decimal TipocfCg44
        {
            get
            {
                // Same rule as CliforCg44: the parent's value wins while a Parent is attached.
                if ((Parent != null))
                {
                    return ((decimal)(Parent.GetPropertyValue("TipocfCg44")));
                }
                return _tipocfCg44;
            }

            private set
            {
                // Same condition as CliforCg44: silent store while a Parent is attached.
                if (!(object.Equals(value, _tipocfCg44)
                            || ((Parent != null))))
                {
                    OnPropertyChanging(Informations.TipocfCg44);
                    // Assigned before the key update so the write-back from a bound key finds an
                    // equal value and stops.
                    _tipocfCg44 = value;

                    var currentKey = (CliForScaglioniPagamentoMGKey)((IEntityWithKey)this).CurrentKey;
                    currentKey.TipocfCg44 = value;
                    OnPropertyChanged(Informations.TipocfCg44);
                }

                else 
                {
                    _tipocfCg44 = value;
                }
            }
        }
        private decimal _tipocfCg44;

        /// <summary>
        /// Valutacg08 parte della chiave. <br />
        /// Information about mapping for ValutaCg08 (MG20_VALUTA_CG08)
        /// </summary>
        [DataMember]
        [MaxTextLength(4)]
        [Mandatory]
        public string ValutaCg08
        {
            get
            {
                return _valutaCg08;
            }
            set
            {
                // No key update here: a key bound to this entity reads ValutaCg08 straight from
                // the entity.
                if (!object.Equals(value, _valutaCg08))
                {
                    OnPropertyChanging(Informations.ValutaCg08);
                    _valutaCg08 = value;

                    OnPropertyChanged(Informations.ValutaCg08);
                }
            }
        }
        private string _valutaCg08;

        /// <summary>
        /// Gets entity instance key of this model entity
        /// </summary>
        public CliForScaglioniPagamentoMG.CliForScaglioniPagamentoMGKey CurrentKey
        {
            get
            {
                return (CliForScaglioniPagamentoMG.CliForScaglioniPagamentoMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }


        #endregion
        #region Associations

        /// <summary>
        /// Gets or sets parent entity CliForClassificazioniMG
        /// </summary>
        [DataMember]
        public CliForClassificazioniMG Parent
        {
            get
            {
                // Returns null when the parent entity is of another type, and the key-part getters
                // then fall back to their own fields.
                return ((IEntity)this).ParentEntity as CliForClassificazioniMG;
            }

            internal set
            {
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    // The literal matches Informations.Parent; listeners that filter by property
                    // name rely on the two staying equal.
                    OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;

                    // ParentEntity is assigned before the copy below, so the three private setters
                    // already see a Parent and store the parent's values without notifications or
                    // key updates. Setting Parent to null copies nothing: the fields keep the last
                    // copied values, which the getters then return.
                    if (value != null)
                    {
                        CliforCg44 = ((decimal)(Parent.GetPropertyValue("CliforCg44")));
                        DittaCg18 = ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                        TipocfCg44 = ((decimal)(Parent.GetPropertyValue("TipocfCg44")));
                    }

                    OnPropertyChanged("Parent");
                }
            }
        }

        /// <summary>
        /// External Relation. Gets or sets entity CondizionePagamentoCO
        /// </summary>
        [DataMember]
        [ExternalRelation]
        [Mandatory]
        public SolraDex.Alyante.CO_TabelleModulo.CondizionePagamentoCO CondizionePagamentoCO
        {
            get
            {
                return _condizionePagamentoCO;
            }
            set
            {
                if (!object.Equals(value, _condizionePagamentoCO))
                {
                    OnPropertyChanging("CondizionePagamentoCO");
                    _condizionePagamentoCO = value;
                    if (value != null)
                    {
                        // The payment code is copied from the related condition. Because its
                        // setter is private, CodPagCg62 changes only through this relation, and
                        // clearing the relation clears the code. The cast throws if CodPag is not
                        // a string. The CodPagCg62 notifications fire nested between those of
                        // CondizionePagamentoCO.
                        CodPagCg62 = ((string)(CondizionePagamentoCO.GetPropertyValue("CodPag")));
                    }

                    else 
                    {
                        CodPagCg62 = null;
                    }
                    OnPropertyChanged("CondizionePagamentoCO");
                }
            }
        }
        private CondizionePagamentoCO _condizionePagamentoCO;

        /// <summary>
        /// Associates the given entity to the CondizionePagamentoCOSet set representing current relation property
        /// </summary>
        /// <param name="externalKey">Key of the instance of type <see cref="CondizionePagamentoCO"/> external entity</param>
        public void SetExternal_CondizionePagamentoCO_FromKey(SolraDex.Alyante.CO_TabelleModulo.CondizionePagamentoCO.CondizionePagamentoCOKey externalKey)
        {
            // The name must match the relation property; Informations.CondizionePagamentoCO holds
            // the same text.
            this.LoadExternal("CondizionePagamentoCO", externalKey);
        }

        #endregion
        #region Methods

        /// <summary>
        /// Checks logical equality of current instance with the given one
        /// </summary>
        /// <param name="obj">The object to compare with the current instance</param>
        /// <returns><c>TRUE</c> if the specified <see cref="System.Object"/> passed as parameter is logically equal to the current <see cref="CliForScaglioniPagamentoMG"/>, otherwise <c>FALSE</c></returns>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;

            // The cast relies on base.Equals having returned false for objects of another type.
            // Otherwise it throws InvalidCastException.
            var x = (CliForScaglioniPagamentoMG)obj;

            // Only the five key parts take part; Aimpdoc, CodPagCg62, IdmediaCg99, IndPagpart and
            // the relations do not. Decimals compare by value, so a CodScagl of 1 equals one of
            // 1.0. ValutaCg08 compares ordinally and case-sensitively, so "AB" and "ab" differ.
            if (!(object.Equals(this.CliforCg44, x.CliforCg44)
     && object.Equals(this.CodScagl, x.CodScagl)
     && object.Equals(this.DittaCg18, x.DittaCg18)
     && object.Equals(this.TipocfCg44, x.TipocfCg44)
     && object.Equals(this.ValutaCg08, x.ValutaCg08)))
                return false;

            // Reached only after the key parts match, so the custom evaluation never runs for
            // different keys.
            if (!base.CustomEqualityEvaluationForAddedItems(x))
                return false;

            // The same extension hook is applied in GetHashCode, keeping the two consistent.
            var check = this as ICanExtendEntityEquals<CliForScaglioniPagamentoMG>;
            if (check == null)
                return true;

            return check.ExtendEquals(x);
        }


        /// <summary>
        /// Computes a hash for the current entity instance
        /// </summary>
        /// <returns>A hash for the current object</returns>
        public override int GetHashCode()
        {
            // Uses the same five parts as Equals, so equal instances hash alike; decimal hashes
            // agree for 1 and 1.0. A null ValutaCg08 contributes 0. Equal parts cancel under XOR:
            // with CliforCg44 and DittaCg18 both 5, their terms give 0. Changing any key part
            // changes the hash, so a key part must not change while the instance sits in a
            // hash-based collection.
            var result = CliforCg44.GetHashCode()
^ CodScagl.GetHashCode()
^ DittaCg18.GetHashCode()
^ TipocfCg44.GetHashCode()
^ (ValutaCg08 != null ? ValutaCg08.GetHashCode() : 0);

            var check = this as ICanExtendEntityEquals<CliForScaglioniPagamentoMG>;
            if (check == null)
                return result;

            return result ^ check.ExtendGetHashCode();
        }

        /// <summary>
        /// Equality operator
        /// </summary>
        /// <param name="obj">An entity of type CliForScaglioniPagamentoMG</param>
        /// <param name="other">An entity of type CliForScaglioniPagamentoMG to compare</param>
        /// <returns><c>TRUE</c> if instances are logically equals, otherwise <c>FALSE</c></returns>
        public static bool operator ==(CliForScaglioniPagamentoMG obj, CliForScaglioniPagamentoMG other)
        {
            // The casts to object keep this operator from calling itself. Two nulls are equal, a
            // null and a non-null are not, and otherwise Equals decides.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        /// <summary>
        /// Inequality operator
        /// </summary>
        /// <param name="obj">An entity of type CliForScaglioniPagamentoMG</param>
        /// <param name="other">An entity of type CliForScaglioniPagamentoMG to compare</param>
        /// <returns><c>TRUE</c> if instances are not equal, otherwise <c>FALSE</c></returns>
        public static bool operator !=(CliForScaglioniPagamentoMG obj, CliForScaglioniPagamentoMG other)
        {
            // Defined through == so the two operators cannot disagree.
            return !(obj == other);
        }
        #endregion

        #region IEntityWithKey Members

        public override IEntityKey CreateKey()
        {
            return new CliForScaglioniPagamentoMGKey();
        }

        /// <summary>
        /// The entity is passed to the key; the cast throws InvalidCastException for any other
        /// entity type.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new CliForScaglioniPagamentoMGKey((CliForScaglioniPagamentoMG)currentEntity);
        }

        #endregion
        #region Entity Key

        /// <summary>
        /// Class CliForScaglioniPagamentoMGKey
        /// </summary>
        [DataContract(IsReference = true)]
        public class CliForScaglioniPagamentoMGKey : BaseKey
        {

            /// <summary>
            /// Key of the five parts. When EntityOwner is set, each getter reads from the entity
            /// and each setter also writes to it; otherwise only the key's own fields are used.
            /// </summary>
            public CliForScaglioniPagamentoMGKey()
                : base()
            {
            }

            public CliForScaglioniPagamentoMGKey(CliForScaglioniPagamentoMG currentEntity)
                : base(currentEntity)
            {
            }



            /// <summary>
            /// Cliforcg44 parte della chiave. <br />
            /// Information about mapping for Cliforcg44 (MG20_CLIFOR_CG44)
            /// </summary>
            [DataMember]
            public decimal CliforCg44
            {
                get
                {
                    // When bound, the key reads through to its owner, so it follows later changes
                    // of the entity. While the owner has a Parent, reading this back returns the
                    // parent's value, not the one just set.
                    if (EntityOwner != null)
                    {
                        return ((CliForScaglioniPagamentoMG)EntityOwner).CliforCg44;
                    }

                    return _cliforCg44;
                }
                set
                {
                    // The key's own field is written first and kept even when bound. The getter
                    // returns it once EntityOwner is null.
                    _cliforCg44 = value;
                    if (EntityOwner != null)
                    {
                        ((CliForScaglioniPagamentoMG)EntityOwner).CliforCg44 = value;
                    }
                }
            }
            private decimal _cliforCg44;


            /// <summary>
            /// Codscagl parte della chiave. <br />
            /// Information about mapping for CodScagl (MG20_CODSCAGL)
            /// </summary>
            [DataMember]
            public decimal CodScagl
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((CliForScaglioniPagamentoMG)EntityOwner).CodScagl;
                    }

                    return _codScagl;
                }
                set
                {
                    _codScagl = value;
                    if (EntityOwner != null)
                    {
                        ((CliForScaglioniPagamentoMG)EntityOwner).CodScagl = value;
                    }
                }
            }
            private decimal _codScagl;


            /// <summary>
            /// Dittacg18 parte della chiave. <br />
            /// Information about mapping for DittaCg18 (MG20_DITTA_CG18)
            /// </summary>
            [DataMember]
            public decimal DittaCg18
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((CliForScaglioniPagamentoMG)EntityOwner).DittaCg18;
                    }

                    return _dittaCg18;
                }
                set
                {
                    _dittaCg18 = value;
                    if (EntityOwner != null)
                    {
                        ((CliForScaglioniPagamentoMG)EntityOwner).DittaCg18 = value;
                    }
                }
            }
            private decimal _dittaCg18;


            /// <summary>
            /// Tipocfcg44 parte della chiave. <br />
            /// Information about mapping for TipocfCg44 (MG20_TIPOCF_CG44)
            /// </summary>
            [DataMember]
            public decimal TipocfCg44
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((CliForScaglioniPagamentoMG)EntityOwner).TipocfCg44;
                    }

                    return _tipocfCg44;
                }
                set
                {
                    _tipocfCg44 = value;
                    if (EntityOwner != null)
                    {
                        ((CliForScaglioniPagamentoMG)EntityOwner).TipocfCg44 = value;
                    }
                }
            }
            private decimal _tipocfCg44;


            /// <summary>
            /// Valutacg08 parte della chiave. <br />
            /// Information about mapping for ValutaCg08 (MG20_VALUTA_CG08)
            /// </summary>
            [DataMember]
            public string ValutaCg08
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((CliForScaglioniPagamentoMG)EntityOwner).ValutaCg08;
                    }

                    return _valutaCg08;
                }
                set
                {
                    _valutaCg08 = value;
                    if (EntityOwner != null)
                    {
                        ((CliForScaglioniPagamentoMG)EntityOwner).ValutaCg08 = value;
                    }
                }
            }
            private string _valutaCg08;
        }
        #endregion
        #region DatabaseInfo

        /// <summary>
        /// Define a set of constant informations about Database of CliForScaglioniPagamentoMG
        /// </summary>
        public static class DatabaseInformations
        {

            /// <summary>
            /// Table name of CliForScaglioniPagamentoMG (MG20_CLIFORSCPAG)
            /// </summary>
            public const string TableName = "MG20_CLIFORSCPAG";

            /// <summary>
            /// Column name for Aimpdoc (MG20_AIMPDOC)
            /// </summary>
            public const string Aimpdoc = "MG20_AIMPDOC";

            /// <summary>
            /// Column name for CliforCg44 (MG20_CLIFOR_CG44)
            /// </summary>
            public const string CliforCg44 = "MG20_CLIFOR_CG44";

            /// <summary>
            /// Column name for CodPagCg62 (MG20_CODPAG_CG62)
            /// </summary>
            public const string CodPagCg62 = "MG20_CODPAG_CG62";

            /// <summary>
            /// Column name for CodScagl (MG20_CODSCAGL)
            /// </summary>
            public const string CodScagl = "MG20_CODSCAGL";

            /// <summary>
            /// Column name for DittaCg18 (MG20_DITTA_CG18)
            /// </summary>
            public const string DittaCg18 = "MG20_DITTA_CG18";

            /// <summary>
            /// Column name for IdmediaCg99 (MG20_IDMEDIA_CG99)
            /// </summary>
            public const string IdmediaCg99 = "MG20_IDMEDIA_CG99";

            /// <summary>
            /// Column name for IndPagpart (MG20_INDPAGPART)
            /// </summary>
            public const string IndPagpart = "MG20_INDPAGPART";

            /// <summary>
            /// Column name for TipocfCg44 (MG20_TIPOCF_CG44)
            /// </summary>
            public const string TipocfCg44 = "MG20_TIPOCF_CG44";

            /// <summary>
            /// Column name for ValutaCg08 (MG20_VALUTA_CG08)
            /// </summary>
            public const string ValutaCg08 = "MG20_VALUTA_CG08";

        }
        #endregion

        #region Information

        /// <summary>
        /// Define a set of constant informations about Entity CliForScaglioniPagamentoMG
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Name of the Entity type
            /// </summary>
            public const string EntityName = "CliForScaglioniPagamentoMG";

            /// <summary>
            /// NAme of the Entity Set
            /// </summary>
            public const string EntitySetName = "CliForScaglioniPagamentoMGSet";

            /// <summary>
            /// Property Informations about Aimpdoc
            /// </summary>
            public const string Aimpdoc = "Aimpdoc";
            /// <summary>
            /// Property Informations about CliforCg44
            /// </summary>
            public const string CliforCg44 = "CliforCg44";
            /// <summary>
            /// Property Informations about CodPagCg62
            /// </summary>
            public const string CodPagCg62 = "CodPagCg62";
            /// <summary>
            /// Property Informations about CodScagl
            /// </summary>
            public const string CodScagl = "CodScagl";
            /// <summary>
            /// Property Informations about DittaCg18
            /// </summary>
            public const string DittaCg18 = "DittaCg18";
            /// <summary>
            /// Property Informations about IdmediaCg99
            /// </summary>
            public const string IdmediaCg99 = "IdmediaCg99";
            /// <summary>
            /// Property Informations about IndPagpart
            /// </summary>
            public const string IndPagpart = "IndPagpart";
            /// <summary>
            /// Property Informations about TipocfCg44
            /// </summary>
            public const string TipocfCg44 = "TipocfCg44";
            /// <summary>
            /// Property Informations about ValutaCg08
            /// </summary>
            public const string ValutaCg08 = "ValutaCg08";

            /// <summary>
            /// Property Informations about Parent
            /// </summary>
            public const string Parent = "Parent";

            /// <summary>
            /// Property Informations about CondizionePagamentoCO
            /// </summary>
            public const string CondizionePagamentoCO = "CondizionePagamentoCO";
        }
        #endregion
    }
}
