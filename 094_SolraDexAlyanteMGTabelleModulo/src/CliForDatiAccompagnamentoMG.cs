/*
 * Holds a client/supplier's shipping-document data as an entity keyed on three decimals:
 * CliforCg44, DittaCg18 and TipocfCg44. The nested key class reads and writes those parts through
 * the owning entity. When the parent is a CliForClassificazioniMG, the key parts are read live
 * from that parent. Setting any related entity (packaging, carriage terms, carriers and so on)
 * copies its "Codice" into an internal three-character code string. Equality and hashing use only
 * the three key parts plus extension hooks, and each effective change is wrapped in
 * OnPropertyChanging/OnPropertyChanged.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Common;
using SolraDex.Alyante.MG_TabelleModulo.Contracts.Projections;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.MG_TabelleModulo.Extensions;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [MetadataType(typeof(CliForDatiAccompagnamentoMG_Validations))]
    [DataContract(IsReference = true)]
    public partial class CliForDatiAccompagnamentoMG : BaseEntity, IEntityWithTypedKey<CliForDatiAccompagnamentoMG.CliForDatiAccompagnamentoMGKey>
    {
        #region Metodi standard di una Entity

        /// <summary>
        /// Backing fields for the scalar properties. In this file the private setters of the code
        /// strings are called only from the matching related-entity setters.
        /// </summary>
        private string _aspettoMg99;
        /// <summary>
        /// Local copies of the three key parts. The getters ignore them while a
        /// CliForClassificazioniMG parent is attached.
        /// </summary>
        private decimal _cliforCg44;
        private decimal _dittaCg18;
        /// <summary>
        /// The only nullable scalar and the only scalar with a public setter. No related entity
        /// drives it.
        /// </summary>
        private decimal? _idmediaCg99;
        private string _imballoMg95;
        private string _portoMg91;
        private string _spedizMg15;
        private decimal _tipocfCg44;
        private string _tipospedMg93;
        private string _vett1Mg14;
        private string _vett2Mg14;
        /// <summary>
        /// References to related entities. Each one's "Codice" is mirrored into the matching code
        /// string above.
        /// </summary>
        private AspettoBeneMG _aspettoBeneMG;
        private ImballoMG _imballoMG;
        private PortoMG _portoMG;
        private SpedizioniereMG _spedizioniereMG;
        private TipoSpedizioneMG _tipoSpedizioneMG;
        private VettoreMG _vettoreMG1;
        private VettoreMG _vettoreMG2;
  
        /// <summary>
        /// Registers CliForDatiAccompagnamentoMG_Validations as this type's metadata source with
        /// TypeDescriptor. Without it, TypeDescriptor-based lookups would not see attributes
        /// declared on the validations class. A static constructor runs once, before the type is
        /// first used.
        /// </summary>
        static CliForDatiAccompagnamentoMG()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForDatiAccompagnamentoMG), typeof(CliForDatiAccompagnamentoMG_Validations)), typeof(CliForDatiAccompagnamentoMG));
        }
        
        /// <summary>
        /// Inizializza una nuova istanza di DomainModel della classe 'CliForDatiAccompagnamentoMG'.
        /// </summary>
        public CliForDatiAccompagnamentoMG() : base()
        {
        }

        #region Proprietà

        [MaxTextLength(3)]
        [DataMember]
        [UpperCase]
        internal string AspettoMg99
        {
            get
            {
                return _aspettoMg99;
            }
            private set
            {
                // Object.Equals returns true when both sides are null, so assigning null twice
                // raises no events.
                if (!Object.Equals(value, _aspettoMg99))
                {
                    OnPropertyChanging("AspettoMg99");
                    _aspettoMg99 = value;
                    OnPropertyChanged("AspettoMg99");
                }
            }
        }

        [WellFormedNumber(8, 0)]
        [DataMember]
        [Mandatory]
        internal decimal CliforCg44
        {
            get
            {
                // The `as` cast in ParentCliForClassificazioni yields null for any other kind of
                // parent, such as a ClienteFornitoreMG, and then the local field is returned. The
                // cast to decimal requires GetPropertyValue to return a boxed decimal.
                if (ParentCliForClassificazioni != null)
                {
                    return (decimal)ParentCliForClassificazioni.GetPropertyValue("CliforCg44");
                }
                return _cliforCg44;
            }
            private set
            {
                // The notifying branch runs only for a real change with no CliForClassificazioni
                // parent. Otherwise the value is still stored, silently, and CurrentKey is not
                // touched. For example, setting 100 while a classificazioni parent is attached
                // stores 100 in the field, but the getter keeps returning the parent's value.
                if (!Object.Equals(value, _cliforCg44) && ParentCliForClassificazioni == null)
                {
                    OnPropertyChanging("CliforCg44");
                    // The field is written before the key on purpose. If the key's owner is this
                    // entity, the key setter calls back into this property. Because the field
                    // already equals value, that call takes the else branch and the round trip
                    // stops.
                    _cliforCg44 = value;
                    CurrentKey.CliforCg44 = value;
                    OnPropertyChanged("CliforCg44");
                }
                else
                {
                    _cliforCg44 = value;
                }
            }
        }

        [WellFormedNumber(5, 0)]
        [DataMember]
        [Mandatory]
        internal decimal DittaCg18
        {
            get
            {
                // As with CliforCg44, an attached CliForClassificazioniMG supplies the value, and
                // its GetPropertyValue must return a boxed decimal.
                if (ParentCliForClassificazioni != null)
                {
                    return (decimal)ParentCliForClassificazioni.GetPropertyValue("DittaCg18");
                }
                return _dittaCg18;
            }
            private set
            {
                // Same rule as CliforCg44: notify and update CurrentKey only on a real change with
                // no classificazioni parent. The field is assigned first so a call back from the
                // key lands in the else branch.
                if (!Object.Equals(value, _dittaCg18) && ParentCliForClassificazioni == null)
                {
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
                else
                {
                    _dittaCg18 = value;
                }
            }
        }

        /// <summary>
        /// Unlike the other scalars, this property is public and read-only in the getter. It is
        /// validated as a whole number of at most 12 digits.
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
                if (!Object.Equals(value, _idmediaCg99))
                {
                    OnPropertyChanging("IdmediaCg99");
                    _idmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        [MaxTextLength(3)]
        [DataMember]
        [UpperCase]
        internal string ImballoMg95
        {
            get
            {
                return _imballoMg95;
            }
            private set
            {
                // Only ImballoMG's setter writes this code, so it changes only by assigning
                // ImballoMG or by LoadExternal with "ImballoMG".
                if (!Object.Equals(value, _imballoMg95))
                {
                    OnPropertyChanging("ImballoMg95");
                    _imballoMg95 = value;
                    OnPropertyChanged("ImballoMg95");
                }
            }
        }

        [DataMember]
        [UpperCase]
        [MaxTextLength(3)]
        internal string PortoMg91
        {
            get
            {
                return _portoMg91;
            }
            private set
            {
                // Written by PortoMG's setter, which copies the carriage entity's Codice here or
                // clears it to null.
                if (!Object.Equals(value, _portoMg91))
                {
                    OnPropertyChanging("PortoMg91");
                    _portoMg91 = value;
                    OnPropertyChanged("PortoMg91");
                }
            }
        }

        [UpperCase]
        [DataMember]
        [MaxTextLength(3)]
        internal string SpedizMg15
        {
            get
            {
                return _spedizMg15;
            }
            private set
            {
                // Written by SpedizioniereMG's setter.
                if (!Object.Equals(value, _spedizMg15))
                {
                    OnPropertyChanging("SpedizMg15");
                    _spedizMg15 = value;
                    OnPropertyChanged("SpedizMg15");
                }
            }
        }

        /// <summary>
        /// A single-digit whole number that forms the third key part.
        /// </summary>
        [DataMember]
        [WellFormedNumber(1, 0)]
        [Mandatory]
        internal decimal TipocfCg44
        {
            get
            {
                if (ParentCliForClassificazioni != null)
                {
                    return (decimal)ParentCliForClassificazioni.GetPropertyValue("TipocfCg44");
                }
                return _tipocfCg44;
            }
            private set
            {
                // Same rule as the other key parts: field first, then CurrentKey, so the key's
                // call back into this setter finds an equal field and stops.
                if (!Object.Equals(value, _tipocfCg44) && ParentCliForClassificazioni == null)
                {
                    OnPropertyChanging("TipocfCg44");
                    _tipocfCg44 = value;
                    CurrentKey.TipocfCg44 = value;
                    OnPropertyChanged("TipocfCg44");
                }
                else
                {
                    _tipocfCg44 = value;
                }
            }
        }

        [DataMember]
        [UpperCase]
        [MaxTextLength(3)]
        internal string TipospedMg93
        {
            get
            {
                return _tipospedMg93;
            }
            private set
            {
                // Written by TipoSpedizioneMG's setter.
                if (!Object.Equals(value, _tipospedMg93))
                {
                    OnPropertyChanging("TipospedMg93");
                    _tipospedMg93 = value;
                    OnPropertyChanged("TipospedMg93");
                }
            }
        }

        [UpperCase]
        [DataMember]
        [MaxTextLength(3)]
        internal string Vett1Mg14
        {
            get
            {
                return _vett1Mg14;
            }
            private set
            {
                // Written by VettoreMG1's setter. VettoreMG2 feeds Vett2Mg14 from the same entity
                // type, so both codes can hold the same carrier.
                if (!Object.Equals(value, _vett1Mg14))
                {
                    OnPropertyChanging("Vett1Mg14");
                    _vett1Mg14 = value;
                    OnPropertyChanged("Vett1Mg14");
                }
            }
        }

        [DataMember]
        [MaxTextLength(3)]
        [UpperCase]
        internal string Vett2Mg14
        {
            get
            {
                return _vett2Mg14;
            }
            private set
            {
                // Written by VettoreMG2's setter.
                if (!Object.Equals(value, _vett2Mg14))
                {
                    OnPropertyChanging("Vett2Mg14");
                    _vett2Mg14 = value;
                    OnPropertyChanged("Vett2Mg14");
                }
            }
        }
        #endregion

        #region Proprietà della chiave

        /// <summary>
        /// Restituisce la chiave corrente dell'entità.
        /// </summary>
        public CliForDatiAccompagnamentoMGKey CurrentKey
        {
            get
            {
                // The cast throws if the base key is not a CliForDatiAccompagnamentoMGKey. Both
                // CreateKey overrides below produce that type.
                return (CliForDatiAccompagnamentoMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }
        #endregion
        #region Parent Entity Property
        /// <summary>
        /// Restituisce o imposta l'entità Parent
        /// </summary>
        [DataMember]
        public ClienteFornitoreMG ParentClienteFornitore
        {
            get
            {
                // Returns null whenever the shared ParentEntity holds anything other than a
                // ClienteFornitoreMG, including a CliForClassificazioniMG.
                return ((IEntity)this).ParentEntity as ClienteFornitoreMG;
            }
            internal set
            {
                // The assignment replaces any CliForClassificazioni parent, because both
                // properties write the same ParentEntity. Setting null detaches the parent but
                // leaves the three key fields at their last values.
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging("ParentClienteFornitore");
                    ((IEntity)this).ParentEntity = value;
                    if (value != null)
                    {
                        // ParentEntity is assigned first so the getter here returns the new
                        // parent. The source names differ from ours: "CliFor" feeds CliforCg44 and
                        // "TipoCf" feeds TipocfCg44, and each value must be a boxed decimal.
                        CliforCg44 = (decimal)ParentClienteFornitore.GetPropertyValue("CliFor");
                        DittaCg18 = (decimal)ParentClienteFornitore.GetPropertyValue("DittaCg18");
                        TipocfCg44 = (decimal)ParentClienteFornitore.GetPropertyValue("TipoCf");
                    }

                    OnPropertyChanged("ParentClienteFornitore");
                }
            }
        }

        /// <summary>
        /// Restituisce o imposta l'entità Parent
        /// </summary>
        [DataMember]
        public CliForClassificazioniMG ParentCliForClassificazioni
        {
            get
            {
                return ((IEntity)this).ParentEntity as CliForClassificazioniMG;
            }
            internal set
            {
                // Both parent properties write the same ParentEntity, so attaching a
                // CliForClassificazioni parent replaces a ClienteFornitore one.
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging("ParentCliForClassificazioni");
                    ((IEntity)this).ParentEntity = value;
                    if (value != null)
                    {
                        // At this point ParentCliForClassificazioni is non-null, so each key
                        // setter takes its silent branch. The values are copied into the fields,
                        // but no events fire and CurrentKey is not written. The getters then read
                        // from the parent.
                        CliforCg44 = (decimal)ParentCliForClassificazioni.GetPropertyValue("CliforCg44");
                        DittaCg18 = (decimal)ParentCliForClassificazioni.GetPropertyValue("DittaCg18");
                        TipocfCg44 = (decimal)ParentCliForClassificazioni.GetPropertyValue("TipocfCg44");
                    }

                    OnPropertyChanged("ParentCliForClassificazioni");
                }
            }
        }
        #endregion


        #region Related Entities Property
				
        /// <summary>
        /// Indica la classe di riferimento AspettoBeneMG (Many To One)
        /// </summary>
        [DataMember]
        [ExternalRelation]
        public AspettoBeneMG AspettoBeneMG
        {
            get
            {
                return _aspettoBeneMG;
            }
            set
            {
                // The inner AspettoMg99 assignment raises its own change events nested inside this
                // property's Changing/Changed pair. Codice must be a string or null for the cast
                // to succeed, and clearing the relation clears the code.
                if (!Object.Equals(value, _aspettoBeneMG))
                {
                    OnPropertyChanging("AspettoBeneMG");
                    _aspettoBeneMG = value;
                    if (value != null)
                    {
                        AspettoMg99 = (string)this.AspettoBeneMG.GetPropertyValue("Codice");
                    }
                    else
                    {
                        AspettoMg99 = null;
                    }
                    OnPropertyChanged("AspettoBeneMG");
                }
            }
        }
        
        /// <summary>
        /// Indica la classe di riferimento ImballoMG (Many To One)
        /// </summary>
        [DataMember]
        [ExternalRelation]
        public ImballoMG ImballoMG
        {
            get
            {
                return _imballoMG;
            }
            set
            {
                // Same pattern: the packaging entity's Codice becomes ImballoMg95, and null clears
                // it.
                if (!Object.Equals(value, _imballoMG))
                {
                    OnPropertyChanging("ImballoMG");
                    _imballoMG = value;
                    if (value != null)
                    {
                        ImballoMg95 = (string)this.ImballoMG.GetPropertyValue("Codice");
                    }
                    else
                    {
                        ImballoMg95 = null;
                    }
                    OnPropertyChanged("ImballoMG");
                }
            }
        }
        
        /// <summary>
        /// Indica la classe di riferimento PortoMG (Many To One)
        /// </summary>
        [DataMember]
        [ExternalRelation]
        public PortoMG PortoMG
        {
            get
            {
                return _portoMG;
            }
            set
            {
                // Copies PortoMG's Codice into PortoMg91, or clears it when the relation is
                // removed.
                if (!Object.Equals(value, _portoMG))
                {
                    OnPropertyChanging("PortoMG");
                    _portoMG = value;
                    if (value != null)
                    {
                        PortoMg91 = (string)this.PortoMG.GetPropertyValue("Codice");
                    }
                    else
                    {
                        PortoMg91 = null;
                    }
                    OnPropertyChanged("PortoMG");
                }
            }
        }
        
        /// <summary>
        /// Indica la classe di riferimento SpedizioniereMG (Many To One)
        /// </summary>
        [DataMember]
        [ExternalRelation]
        public SpedizioniereMG SpedizioniereMG
        {
            get
            {
                return _spedizioniereMG;
            }
            set
            {
                // Copies SpedizioniereMG's Codice into SpedizMg15, or clears it when the relation
                // is removed.
                if (!Object.Equals(value, _spedizioniereMG))
                {
                    OnPropertyChanging("SpedizioniereMG");
                    _spedizioniereMG = value;
                    if (value != null)
                    {
                        SpedizMg15 = (string)this.SpedizioniereMG.GetPropertyValue("Codice");
                    }
                    else
                    {
                        SpedizMg15 = null;
                    }
                    OnPropertyChanged("SpedizioniereMG");
                }
            }
        }
        
        /// <summary>
        /// Indica la classe di riferimento TipoSpedizioneMG (Many To One)
        /// </summary>
        [DataMember]
        [ExternalRelation]
        public TipoSpedizioneMG TipoSpedizioneMG
        {
            get
            {
                return _tipoSpedizioneMG;
            }
            set
            {
                // Copies TipoSpedizioneMG's Codice into TipospedMg93, or clears it when the
                // relation is removed.
                if (!Object.Equals(value, _tipoSpedizioneMG))
                {
                    OnPropertyChanging("TipoSpedizioneMG");
                    _tipoSpedizioneMG = value;
                    if (value != null)
                    {
                        TipospedMg93 = (string)this.TipoSpedizioneMG.GetPropertyValue("Codice");
                    }
                    else
                    {
                        TipospedMg93 = null;
                    }
                    OnPropertyChanged("TipoSpedizioneMG");
                }
            }
        }
        
        /// <summary>
        /// Indica la classe di riferimento VettoreMG1 (Many To One)
        /// </summary>
        [DataMember]
        [ExternalRelation]
        public VettoreMG VettoreMG1
        {
            get
            {
                return _vettoreMG1;
            }
            set
            {
                // The two carrier relations are independent. This one drives only Vett1Mg14.
                if (!Object.Equals(value, _vettoreMG1))
                {
                    OnPropertyChanging("VettoreMG1");
                    _vettoreMG1 = value;
                    if (value != null)
                    {
                        Vett1Mg14 = (string)VettoreMG1.GetPropertyValue("Codice");
                    }
                    else
                    {
                        Vett1Mg14 = null;
                    }
                    OnPropertyChanged("VettoreMG1");
                }
            }
        }
        
        /// <summary>
        /// Indica la classe di riferimento VettoreMG2 (Many To One)
        /// </summary>
        [DataMember]
        [ExternalRelation]
        public VettoreMG VettoreMG2
        {
            get
            {
                return _vettoreMG2;
            }
            set
            {
                // Drives only Vett2Mg14. The comparison is against _vettoreMG2, so assigning the
                // same carrier as VettoreMG1 still takes effect.
                if (!Object.Equals(value, _vettoreMG2))
                {
                    OnPropertyChanging("VettoreMG2");
                    _vettoreMG2 = value;
                    if (value != null)
                    {
                        Vett2Mg14 = (string)VettoreMG2.GetPropertyValue("Codice");
                    }
                    else
                    {
                        Vett2Mg14 = null;
                    }
                    OnPropertyChanged("VettoreMG2");
                }
            }
        }
        #endregion


        #region Related Methods

        /// <summary>
        /// LoadExternal receives the relation by name, so the string must match the property name
        /// exactly. It equals Informations.AspettoBeneMG.
        /// </summary>
        public void SetExternal_AspettoBeneMG_FromKey(AspettoBeneMG.AspettoBeneMGKey externalKey)
        {
            this.LoadExternal("AspettoBeneMG", externalKey);
        }

        public void SetExternal_ImballoMG_FromKey(ImballoMG.ImballoMGKey externalKey)
        {
            // Relation name equal to Informations.ImballoMG.
            this.LoadExternal("ImballoMG", externalKey);
        }

        public void SetExternal_PortoMG_FromKey(PortoMG.PortoMGKey externalKey)
        {
            // Relation name equal to Informations.PortoMG.
            this.LoadExternal("PortoMG", externalKey);
        }

        public void SetExternal_SpedizioniereMG_FromKey(SpedizioniereMG.SpedizioniereMGKey externalKey)
        {
            // Relation name equal to Informations.SpedizioniereMG.
            this.LoadExternal("SpedizioniereMG", externalKey);
        }

        public void SetExternal_TipoSpedizioneMG_FromKey(TipoSpedizioneMG.TipoSpedizioneMGKey externalKey)
        {
            // Relation name equal to Informations.TipoSpedizioneMG.
            this.LoadExternal("TipoSpedizioneMG", externalKey);
        }

        public void SetExternal_VettoreMG1_FromKey(VettoreMG.VettoreMGKey externalKey)
        {
            // Both carrier methods take a VettoreMGKey, and only the relation name chooses the
            // slot: "VettoreMG1" here, "VettoreMG2" below.
            this.LoadExternal("VettoreMG1", externalKey);
        }

        public void SetExternal_VettoreMG2_FromKey(VettoreMG.VettoreMGKey externalKey)
        {
            this.LoadExternal("VettoreMG2", externalKey);
        }
        #endregion
        #endregion

        #region Metodi standard di una DomainClass

        /// <summary>
        /// base.Equals runs first and can reject on its own. Past it, obj is cast directly, so a
        /// non-null obj of another type that base accepts would throw. After that, only the three
        /// key parts are compared, not the code strings or relations.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            CliForDatiAccompagnamentoMG compareTo = (CliForDatiAccompagnamentoMG)obj;
            
            if (!Object.Equals(CliforCg44, compareTo.CliforCg44)) return false;
                if (!Object.Equals(DittaCg18, compareTo.DittaCg18)) return false;
                if (!Object.Equals(TipocfCg44, compareTo.TipocfCg44)) return false;
            if (!CustomEqualityEvaluationForAddedItems(compareTo)) return false;
            
            // An extension can add conditions but cannot override a false result from the key
            // comparison.
            ICanExtendEntityEquals<CliForDatiAccompagnamentoMG> extendedEntity = this as ICanExtendEntityEquals<CliForDatiAccompagnamentoMG>;
            if (extendedEntity == null)
                return true;
            return extendedEntity.ExtendEquals(compareTo);
        }
        
        public override int GetHashCode()
        {
            // Uses the same three key parts as Equals, so entities equal by key hash alike. The
            // parts are combined with XOR, so for example keys (1, 2, 1) and (2, 1, 2) both reduce
            // to the hash of 2.
            int hashCode = CliforCg44.GetHashCode() ^ DittaCg18.GetHashCode() ^ TipocfCg44.GetHashCode();
            ICanExtendEntityEquals<CliForDatiAccompagnamentoMG> extendedEntity = this as ICanExtendEntityEquals<CliForDatiAccompagnamentoMG>;
            if (extendedEntity == null)
                return hashCode;
            return hashCode ^ extendedEntity.ExtendGetHashCode();
        }

		public static bool operator ==(CliForDatiAccompagnamentoMG obj, CliForDatiAccompagnamentoMG other)
		{
			// The object casts make these null checks reference comparisons instead of recursive
			// calls to this operator. null == null is true, and null compared with an instance is
			// false.
			return ((object)obj == null) ? ((object)other == null) : obj.Equals((object)other);
		}

		public static bool operator !=(CliForDatiAccompagnamentoMG obj, CliForDatiAccompagnamentoMG other)
		{
			return !(obj == other);
		}

		/// <summary>
		/// Returns a key with no owning entity, so its parts live in its own fields.
		/// </summary>
		public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
			return new CliForDatiAccompagnamentoMGKey();
		}
		
		
		public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			// Casts the argument, so passing any other entity type throws InvalidCastException.
			return new CliForDatiAccompagnamentoMGKey((CliForDatiAccompagnamentoMG)currentEntity);
		}
		#endregion

		#region Key

		/// <summary>
        /// Restituise la chiave logica per l'entità 'CliForDatiAccompagnamentoMG'.
        /// </summary>
        [DataContract(IsReference = true)]
		public class CliForDatiAccompagnamentoMGKey : BaseKey
		{
			/// <summary>
			/// Parts stay in this key's fields until an owner is attached.
			/// </summary>
			public CliForDatiAccompagnamentoMGKey() : base()
			{
			}

			/// <summary>
			/// Passes the entity to BaseKey, which exposes it as EntityOwner. The property
			/// accessors then route through that entity.
			/// </summary>
			public CliForDatiAccompagnamentoMGKey(CliForDatiAccompagnamentoMG currentEntity) : base(currentEntity)
			{
			}

			#region properties

			#region CliforCg44
	/// <summary>
    /// Restituisce o imposta il valore della chiave logica Codice Cliente/Fornitore.
    /// </summary>
    [DataMember]
	public decimal CliforCg44
	{
		get
		{
			// With an owner, the entity's getter is the source of truth, which may itself read
			// from a CliForClassificazioni parent. The local field is used only by an unowned key.
			if (EntityOwner != null)
			{
				return ((CliForDatiAccompagnamentoMG)EntityOwner).CliforCg44;
			}
			return _cliforCg44;
		}
		set
		{
			// The local field is always updated, even when an owner exists. The owner's setter may
			// then write back into CurrentKey, but it stops once its own field equals value.
			_cliforCg44 = value;
			if (EntityOwner != null)
			{
				((CliForDatiAccompagnamentoMG)EntityOwner).CliforCg44 = value;
			}
		}
	}
	private decimal _cliforCg44;
			#endregion
			#region DittaCg18
	/// <summary>
    /// Restituisce o imposta il valore della chiave logica Ditta.
    /// </summary>
    [DataMember]
	public decimal DittaCg18
	{
		get
		{
			// Reads the owner's DittaCg18 when owned, and the stored field otherwise.
			if (EntityOwner != null)
			{
				return ((CliForDatiAccompagnamentoMG)EntityOwner).DittaCg18;
			}
			return _dittaCg18;
		}
		set
		{
			// Stored locally and then pushed to the owner, with the same termination through the
			// entity's equality check.
			_dittaCg18 = value;
			if (EntityOwner != null)
			{
				((CliForDatiAccompagnamentoMG)EntityOwner).DittaCg18 = value;
			}
		}
	}
	private decimal _dittaCg18;
			#endregion
			#region TipocfCg44
	/// <summary>
    /// Restituisce o imposta il valore della chiave logica Tipo Cliente/Fornitore.
    /// </summary>
    [DataMember]
	public decimal TipocfCg44
	{
		get
		{
			// Reads the owner's TipocfCg44 when owned, and the stored field otherwise.
			if (EntityOwner != null)
			{
				return ((CliForDatiAccompagnamentoMG)EntityOwner).TipocfCg44;
			}
			return _tipocfCg44;
		}
		set
		{
			// Stored locally and then pushed to the owner. The owner ignores the change for
			// notification purposes while a classificazioni parent is attached.
			_tipocfCg44 = value;
			if (EntityOwner != null)
			{
				((CliForDatiAccompagnamentoMG)EntityOwner).TipocfCg44 = value;
			}
		}
	}
	private decimal _tipocfCg44;
			#endregion

			#endregion
		}
		#endregion
	}
}
