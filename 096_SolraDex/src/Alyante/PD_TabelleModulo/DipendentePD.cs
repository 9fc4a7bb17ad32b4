using System;
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;


using System.Runtime.Serialization;

using DipendentePDKey = SolraDex.Alyante.PD_TabelleModulo.DipendentePD.DipendentePDKey;

namespace SolraDex.Alyante.PD_TabelleModulo {
        /// <summary>
        /// The DipendentePD Entity.
        /// </summary>
        [DataContract(IsReference = true)]
        public partial class DipendentePD : BaseEntity, IEntityWithTypedKey<DipendentePD.DipendentePDKey> {

            /// <summary>
            /// The nullable fields map columns that may hold NULL. _codCausCi03, _codCostPd05,
            /// _codQualPd04 and _codRepPd07 copy the code of the related entity held further down,
            /// and only that relation's setter changes them.
            /// </summary>
            private System.Nullable<decimal> _cap;
            private string _citta;
            private string _codCausCi03;
            private string _codCostPd05;
            private string _codDip;
            private string _codQualPd04;
            private string _codRepPd07;
            private System.Nullable<decimal> _codSqadPd10;
            private string _cognome;
            /// <summary>
            /// This holds the linked cost entity. Its code is kept separately in _codCostPd05,
            /// which PostSet_CostoRiferimento rewrites each time this field changes.
            /// </summary>
            private CostiRiferimentoPD _costoRiferimento;
            private decimal _dittaCg18;
            private decimal _flgRisorsacritica;
            private System.Nullable<decimal> _idmediaCg99;
            private byte _indDismess;
            private string _indIrizzo;
            private string _nome;
            private string _nota;
            private string _provincia;
            private string _stato;
            private int _valenza;
            /// <summary>
            /// These hold the linked entities. The matching Cod* fields hold their codes, so the
            /// two must be changed together through the relation setters.
            /// </summary>
            private SolraDex.Alyante.CI_TabelleModulo.CausaleCI _causaleCI;
            private QualificaPD _qualificaPD;
            private RepartoPD _repartoPD;

            /// <summary>
            /// Questo è il costruttore predefinito.
            /// </summary>
            public DipendentePD() {
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.Cap con il campo di database PD06_CAP.
            /// </summary>
            [DataMember]
            [WellFormedNumber(5,0)]
            public System.Nullable<decimal> Cap {
                get {
                    return _cap;
                }
                set {
                    // object.Equals compares nullable and reference values by value, and null to
                    // null counts as no change. Events fire only on a real change: Changing before
                    // the store, Changed after it. Every setter below follows the same pattern.
                    if(!object.Equals(value,_cap)) {
                        OnPropertyChanging("Cap");
                        _cap = value;
                        OnPropertyChanged("Cap");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.Citta con il campo di database PD06_CITTA.
            /// </summary>
            [DataMember]
            [MaxTextLength(40)]
            public string Citta {
                get {
                    return _citta;
                }
                set {
                    if(!object.Equals(value,_citta)) {
                        OnPropertyChanging("Citta");
                        _citta = value;
                        OnPropertyChanged("Citta");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.CodCausCi03 con il campo di database PD06_CODCAUS_CI03.
            /// </summary>
            [DataMember]
            [MaxTextLength(4)]
            internal string CodCausCi03 {
                get {
                    return _codCausCi03;
                }
                // The setter is private. In this class only the CausaleCI setter writes this code,
                // so it follows the linked CausaleCI, or is null when none is linked.
                private set {
                    if(!object.Equals(value,_codCausCi03)) {
                        OnPropertyChanging("CodCausCi03");
                        _codCausCi03 = value;
                        OnPropertyChanged("CodCausCi03");
                    }
                }
            }

            /// <summary>
            /// Identificativo del Costo di Riferimento.
            /// </summary>
            [DataMember]
            [MaxTextLength(10)]
            [UpperCase] 
            public string CodCostPd05 {
                get {
                    return _codCostPd05;
                }
                // The setter is private. PostSet_CostoRiferimento writes this code by the name
                // "CodCostPd05", so renaming the property breaks that sync.
                private set {
                    if(!object.Equals(value,_codCostPd05)) {
                        OnPropertyChanging("CodCostPd05");
                        _codCostPd05 = value;
                        OnPropertyChanged("CodCostPd05");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.CodDip con il campo di database PD06_CODDIP.
            /// </summary>
            [DataMember]
            [UpperCase]
            [MaxTextLength(5)]
            [Mandatory]
            public string CodDip {
                get {
                    return _codDip;
                }
                // This is half of the key, with DittaCg18. Changing it changes Equals and
                // GetHashCode, and a DipendentePDKey bound to this entity reads the new value at
                // once.
                set {
                    if(!object.Equals(value,_codDip)) {
                        OnPropertyChanging("CodDip");
                        _codDip = value;
                        OnPropertyChanged("CodDip");
                    }
                }
            }

            /// <summary>
            /// Identificativo della Qualifica.
            /// </summary>
            [DataMember]
            [UpperCase]
            [MaxTextLength(5)]
            internal string CodQualPd04 {
                get {
                    return _codQualPd04;
                }
                // The setter is private. In this class only the QualificaPD setter writes this
                // code.
                private set {
                    if(!object.Equals(value,_codQualPd04)) {
                        OnPropertyChanging("CodQualPd04");
                        _codQualPd04 = value;
                        OnPropertyChanged("CodQualPd04");
                    }
                }
            }

            /// <summary>
            /// Identificativo del Reparto.
            /// </summary>
            [DataMember]
            [UpperCase]
            [MaxTextLength(5)]
            internal string CodRepPd07 {
                get {
                    return _codRepPd07;
                }
                // The setter is private. In this class only the RepartoPD setter writes this code.
                private set {
                    if(!object.Equals(value,_codRepPd07)) {
                        OnPropertyChanging("CodRepPd07");
                        _codRepPd07 = value;
                        OnPropertyChanged("CodRepPd07");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.CodSqadPd10 con il campo di database PD06_CODSQAD_PD10.
            /// </summary>
            [DataMember]
            [WellFormedNumber(5,0)]
            public System.Nullable<decimal> CodSqadPd10 {
                get {
                    return _codSqadPd10;
                }
                set {
                    if(!object.Equals(value,_codSqadPd10)) {
                        OnPropertyChanging("CodSqadPd10");
                        _codSqadPd10 = value;
                        OnPropertyChanged("CodSqadPd10");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.Cognome con il campo di database PD06_COGNOME.
            /// </summary>
            [DataMember]
            [MaxTextLength(80)]
            public string Cognome {
                get {
                    return _cognome;
                }
                set {
                    if(!object.Equals(value,_cognome)) {
                        OnPropertyChanging("Cognome");
                        _cognome = value;
                        OnPropertyChanged("Cognome");
                    }
                }
            }

            /// <summary>
            /// Anagrafica dei costi di riferimento.
            /// </summary>
            [DataMember]
            public CostiRiferimentoPD CostoRiferimento {
                get {
                    return _costoRiferimento;
                }
                set {
                    if(!object.Equals(value,_costoRiferimento)) {
                        OnPropertyChanging("CostoRiferimento");
                        _costoRiferimento = value;
                        // This runs after the field store and before OnPropertyChanged. Listeners
                        // to CostoRiferimento therefore see CodCostPd05 already in step, and its
                        // own events fire nested inside this pair.
                        PostSet_CostoRiferimento(value);
                        OnPropertyChanged("CostoRiferimento");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.DittaCg18 con il campo di database PD06_DITTA_CG18.
            /// </summary>
            [DataMember]
            [Mandatory]
            [WellFormedNumber(5,0)]
            public decimal DittaCg18 {
                get {
                    return _dittaCg18;
                }
                // This is the other half of the key. It is a decimal and compares by value: 5m and
                // 5.00m are equal and give the same hash.
                set {
                    if(!object.Equals(value,_dittaCg18)) {
                        OnPropertyChanging("DittaCg18");
                        _dittaCg18 = value;
                        OnPropertyChanged("DittaCg18");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.FlgRisorsacritica con il campo di database PD06_FLGRISORSACRITICA.
            /// </summary>
            [DataMember]
            [Flag]
            [Mandatory]
            public decimal FlgRisorsacritica {
                get {
                    return _flgRisorsacritica;
                }
                set {
                    if(!object.Equals(value,_flgRisorsacritica)) {
                        OnPropertyChanging("FlgRisorsacritica");
                        _flgRisorsacritica = value;
                        OnPropertyChanged("FlgRisorsacritica");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.IdmediaCg99 con il campo di database PD06_IDMEDIA_CG99.
            /// </summary>
            [DataMember]
            [WellFormedNumber(12,0)]
            public System.Nullable<decimal> IdmediaCg99 {
                get {
                    return _idmediaCg99;
                }
                set {
                    if(!object.Equals(value,_idmediaCg99)) {
                        OnPropertyChanging("IdmediaCg99");
                        _idmediaCg99 = value;
                        OnPropertyChanged("IdmediaCg99");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.IndDismess con il campo di database PD06_INDDISMESS.
            /// </summary>
            [DataMember]
            [Mandatory]
            [RangeOfValues(RangeName = "IndDismessoPD")]
            public byte IndDismess {
                get {
                    return _indDismess;
                }
                // Accepted values are checked against the range named "IndDismessoPD", so that
                // string must keep matching the range's name.
                set {
                    if(!object.Equals(value,_indDismess)) {
                        OnPropertyChanging("IndDismess");
                        _indDismess = value;
                        OnPropertyChanged("IndDismess");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.IndIrizzo con il campo di database PD06_INDIRIZZO.
            /// </summary>
            [DataMember]
            [MaxTextLength(80)]
            public string IndIrizzo {
                get {
                    return _indIrizzo;
                }
                set {
                    if(!object.Equals(value,_indIrizzo)) {
                        OnPropertyChanging("IndIrizzo");
                        _indIrizzo = value;
                        OnPropertyChanged("IndIrizzo");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.Nome con il campo di database PD06_NOME.
            /// </summary>
            [DataMember]
            [MaxTextLength(80)]
            public string Nome {
                get {
                    return _nome;
                }
                set {
                    if(!object.Equals(value,_nome)) {
                        OnPropertyChanging("Nome");
                        _nome = value;
                        OnPropertyChanged("Nome");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.Nota con il campo di database PD06_NOTA.
            /// </summary>
            [DataMember]
            [MaxTextLength(255)]
            public string Nota {
                get {
                    return _nota;
                }
                set {
                    if(!object.Equals(value,_nota)) {
                        OnPropertyChanging("Nota");
                        _nota = value;
                        OnPropertyChanged("Nota");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.Provincia con il campo di database PD06_PROVINCIA.
            /// </summary>
            [DataMember]
            [MaxTextLength(3)]
            public string Provincia {
                get {
                    return _provincia;
                }
                set {
                    if(!object.Equals(value,_provincia)) {
                        OnPropertyChanging("Provincia");
                        _provincia = value;
                        OnPropertyChanged("Provincia");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.Stato con il campo di database PD06_STATO.
            /// </summary>
            [DataMember]
            [MaxTextLength(40)]
            public string Stato {
                get {
                    return _stato;
                }
                set {
                    if(!object.Equals(value,_stato)) {
                        OnPropertyChanging("Stato");
                        _stato = value;
                        OnPropertyChanged("Stato");
                    }
                }
            }

            /// <summary>
            /// Mappatura della proprietà DipendentePD.Valenza con il campo di database PD06_VALENZA.
            /// </summary>
            [DataMember]
            [WellFormedNumber(10,0)]
            [Mandatory]
            public int Valenza {
                get {
                    return _valenza;
                }
                set {
                    if(!object.Equals(value,_valenza)) {
                        OnPropertyChanging("Valenza");
                        _valenza = value;
                        OnPropertyChanged("Valenza");
                    }
                }
            }

            /// <summary>
            /// The string is the relation's property name and must match CausaleCI and
            /// Informations.CausaleCI. Only the key is passed, and the base resolves the entity
            /// under that name.
            /// </summary>
            public void SetExternal_CausaleCI_FromKey(SolraDex.Alyante.CI_TabelleModulo.CausaleCI.CausaleCIKey externalKey) {
                base.LoadExternal("CausaleCI", externalKey);
            }

            /// <summary>
            /// The name must match the QualificaPD property and Informations.QualificaPD.
            /// </summary>
            public void SetExternal_QualificaPD_FromKey(QualificaPD.QualificaPDKey externalKey) {
                base.LoadExternal("QualificaPD", externalKey);
            }
		
            /// <summary>
            /// The name must match the RepartoPD property and Informations.RepartoPD.
            /// </summary>
            public void SetExternal_RepartoPD_FromKey(RepartoPD.RepartoPDKey externalKey) {
                base.LoadExternal("RepartoPD", externalKey);
            }
		
            /// <summary>
            /// This is a typed view of the interface key. The cast holds because both CreateKey
            /// overrides return a DipendentePDKey.
            /// </summary>
            public DipendentePD.DipendentePDKey CurrentKey {
                get {
                    return (DipendentePD.DipendentePDKey)((IEntityWithKey)this).CurrentKey;
                }
            }

            /// <summary>
            /// Questa proprietà associa un entità di tipo CausaleCI all'entità corrente (this).
            /// </summary>
            [DataMember]
            [ExternalRelation]
            public SolraDex.Alyante.CI_TabelleModulo.CausaleCI CausaleCI {
                get {
                    return _causaleCI;
                }
                set {
                    // The order is: store the entity, sync CodCausCi03, then raise Changed. The
                    // code's own Changing and Changed events fire nested inside this relation's
                    // pair.
                    if(!object.Equals(value,_causaleCI)) {
                        OnPropertyChanging("CausaleCI");
                        _causaleCI = value;
                        if (value!=null) {
                            // The code is read from the linked entity's "CodCaus" property by
                            // name, and the cast assumes that property holds a string.
                            CodCausCi03 = (string)CausaleCI.GetPropertyValue("CodCaus");
                        } else {
                            // Unlinking clears the code, so no stale code remains after CausaleCI
                            // is set to null.
                            CodCausCi03 = null;
                        }
                        OnPropertyChanged("CausaleCI");
                    }
                }
            }

            /// <summary>
            /// Questa proprietà associa un entità di tipo QualificaPD all'entità corrente (this).
            /// </summary>
            [DataMember]
            [ExternalRelation]
            public QualificaPD QualificaPD {
                get {
                    return _qualificaPD;
                }
                set {
                    // This follows the same order as CausaleCI: store the entity, sync
                    // CodQualPd04, then raise Changed.
                    if(!object.Equals(value,_qualificaPD)) {
                        OnPropertyChanging("QualificaPD");
                        _qualificaPD = value;
                        if (value!=null) {
                            // The code is read by the name "CodQual" and cast to string.
                            CodQualPd04 = (string)QualificaPD.GetPropertyValue("CodQual");
                        } else {
                            // Unlinking clears the code.
                            CodQualPd04 = null;
                        }
                        OnPropertyChanged("QualificaPD");
                    }
                }
            }

            /// <summary>
            /// Questa proprietà associa un entità di tipo RepartoPD all'entità corrente (this).
            /// </summary>
            [DataMember]
            [ExternalRelation]
            public RepartoPD RepartoPD {
                get {
                    return _repartoPD;
                }
                set {
                    // This follows the same order as CausaleCI: store the entity, sync CodRepPd07,
                    // then raise Changed.
                    if(!object.Equals(value,_repartoPD)) {
                        OnPropertyChanging("RepartoPD");
                        _repartoPD = value;
                        if (value!=null) {
                            // The code is read by the name "CodRep" and cast to string.
                            CodRepPd07 = (string)RepartoPD.GetPropertyValue("CodRep");
                        } else {
                            // Unlinking clears the code.
                            CodRepPd07 = null;
                        }
                        OnPropertyChanged("RepartoPD");
                    }
                }
            }
            /// <summary>
            /// Confronta l'entità corrente con l'oggetto fornito, restituendo true se sono uguali altrimenti false.
            /// </summary>
            /// <param name="obj">Oggetto da confrontare con l'istanza corrente.</param>
            /// <returns>true se l'oggetto corrente è uguale al parametro specificato, false se non è uguale o se il parametro è null.</returns>
            public override bool Equals(object obj) {
                // I dati sono uguali ? (Classe, valori delle proprietà costituenti le chiavi)
                if(!base.Equals(obj)) return false;
                // The cast relies on base.Equals having returned false for any object that is not
                // a DipendentePD. If it ever let one through, this line would throw
                // InvalidCastException.
                DipendentePD other = (DipendentePD)obj;
                // Entities match on the key pair. "A1"/1m equals "A1"/1.00m, but "a1" does not
                // equal "A1", because string equality is ordinal and case-sensitive.
                if(!object.Equals(CodDip,other.CodDip) || !object.Equals(DittaCg18,other.DittaCg18)) return false;
                // Valutazione eventuale dei valori delle proprietà aggiunte manualmente.
                if(!CustomEqualityEvaluationForAddedItems(other)) return false;
                // Valutazione di campi e/o proprietà aggiunte manualmente alla classe
                var extendedClass = this as ICanExtendEntityEquals<DipendentePD>;
                // With no ICanExtendEntityEquals implementation, the key match plus
                // CustomEqualityEvaluationForAddedItems decides equality.
                if (extendedClass == null) return true;
                return extendedClass.ExtendEquals(other);
            }
            public override int GetHashCode() {
                // The hash uses only the key, so entities equal by Equals hash alike even if other
                // fields differ. A null CodDip contributes 0, giving just DittaCg18.GetHashCode().
                // The hash changes whenever the key changes, so an entity must not change key
                // while stored in a hashed collection.
                int source = (CodDip != null? CodDip.GetHashCode(): 0) ^ DittaCg18.GetHashCode();
                var extendedClass = this as ICanExtendEntityEquals<DipendentePD>;
                // The hash is extended only when Equals is extended too, which keeps equal objects
                // hashing alike.
                if (extendedClass == null) return source;
                return source ^ extendedClass.ExtendGetHashCode();
            }
            public static bool operator ==(DipendentePD obj, DipendentePD other) {
                // Casting to object avoids calling this operator recursively. Two nulls are equal;
                // null against a non-null entity is not.
                return (object)obj == null ? (object)other == null : obj.Equals(other);
            }
            public static bool operator !=(DipendentePD obj, DipendentePD other) {
                return !(obj == other);
            }

            /// <summary>
            /// This returns an unbound key. Its properties store values only in the key's own
            /// fields.
            /// </summary>
            public override IEntityKey CreateKey() {
                return new DipendentePD.DipendentePDKey();
			}
			
            /// <summary>
            /// This returns a key bound to the entity. Its reads and writes go through to that
            /// entity's CodDip and DittaCg18.
            /// </summary>
            public override IEntityKey CreateKey(IEntity currentEntity) {
                return new DipendentePD.DipendentePDKey((DipendentePD)currentEntity);
			}
			
            /// <summary>
            /// Chiave primaria dell'entità DipendentePD, creata per passare le informazioni sulle chiave.
            /// </summary>
            [DataContract(IsReference = true)]
            public class DipendentePDKey : BaseKey {

                /// <summary>
                /// These fields supply the values only while the key has no EntityOwner.
                /// </summary>
                private string _codDip;
                private decimal _dittaCg18;

                /// <summary>
                /// Questo è il costruttore predefinito.
                /// </summary> 
                public DipendentePDKey() {
                }

                /// <summary>
                /// Chiave primaria dell'entità DipendentePD, creata per passare le informazioni sulle chiave.
                /// </summary>
                /// <param name="currentEntity">Entità da cui prelevare i valori relativi alle chiavi.</param>
                public DipendentePDKey(DipendentePD currentEntity) : base(currentEntity) {
                }

                /// <summary>
                /// Mappatura della proprietà DipendentePD.CodDip con il campo di database PD06_CODDIP.
                /// </summary>
                [DataMember]
                public string CodDip {
                    get {
                        // With an owner, the entity's current value is returned, even if it was
                        // changed on the entity directly.
                        if (EntityOwner!=null) {
                            return ((DipendentePD)EntityOwner).CodDip;
                        }
                        return _codDip;
                    }
                    set {
                        // The value is stored locally as well as on the owner, so the local field
                        // holds the last value written through the key. Writing to the owner fires
                        // its change events and alters its equality and hash.
                        _codDip = value;
                        if (EntityOwner!=null) {
                            ((DipendentePD)EntityOwner).CodDip = value;
                        }
                    }
                }

                /// <summary>
                /// Mappatura della proprietà DipendentePD.DittaCg18 con il campo di database PD06_DITTA_CG18.
                /// </summary>
                [DataMember]
                public decimal DittaCg18 {
                    get {
                        // With an owner, the entity's value takes precedence over the local field.
                        if (EntityOwner!=null) {
                            return ((DipendentePD)EntityOwner).DittaCg18;
                        }
                        return _dittaCg18;
                    }
                    set {
                        // The value is stored locally and on the owner, as with CodDip.
                        _dittaCg18 = value;
                        if (EntityOwner!=null) {
                            ((DipendentePD)EntityOwner).DittaCg18 = value;
                        }
                    }
                }
            }

            /// <summary>
            /// Mappatura dei campi di database relativi alla entità DipendentePD.
            /// </summary>
            public static class DatabaseInformations {
                /// <summary>
                /// Tabella collegata all'Entità.
                /// </summary>
                public const string TableName = "PD06_DIPENDENTI";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.Cap con il campo di database PD06_CAP.
                /// </summary>
                public const string Cap = "PD06_CAP";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.Citta con il campo di database PD06_CITTA.
                /// </summary>
                public const string Citta = "PD06_CITTA";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.CodCausCi03 con il campo di database PD06_CODCAUS_CI03.
                /// </summary>
                public const string CodCausCi03 = "PD06_CODCAUS_CI03";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.CodCostPd05 con il campo di database PD06_CODCOST_PD05.
                /// </summary>
                public const string CodCostPd05 = "PD06_CODCOST_PD05";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.CodDip con il campo di database PD06_CODDIP.
                /// </summary>
                public const string CodDip = "PD06_CODDIP";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.CodQualPd04 con il campo di database PD06_CODQUAL_PD04.
                /// </summary>
                public const string CodQualPd04 = "PD06_CODQUAL_PD04";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.CodRepPd07 con il campo di database PD06_CODREP_PD07.
                /// </summary>
                public const string CodRepPd07 = "PD06_CODREP_PD07";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.CodSqadPd10 con il campo di database PD06_CODSQAD_PD10.
                /// </summary>
                public const string CodSqadPd10 = "PD06_CODSQAD_PD10";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.Cognome con il campo di database PD06_COGNOME.
                /// </summary>
                public const string Cognome = "PD06_COGNOME";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.DittaCg18 con il campo di database PD06_DITTA_CG18.
                /// </summary>
                public const string DittaCg18 = "PD06_DITTA_CG18";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.FlgRisorsacritica con il campo di database PD06_FLGRISORSACRITICA.
                /// </summary>
                public const string FlgRisorsacritica = "PD06_FLGRISORSACRITICA";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.IdmediaCg99 con il campo di database PD06_IDMEDIA_CG99.
                /// </summary>
                public const string IdmediaCg99 = "PD06_IDMEDIA_CG99";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.IndDismess con il campo di database PD06_INDDISMESS.
                /// </summary>
                public const string IndDismess = "PD06_INDDISMESS";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.IndIrizzo con il campo di database PD06_INDIRIZZO.
                /// </summary>
                public const string IndIrizzo = "PD06_INDIRIZZO";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.Nome con il campo di database PD06_NOME.
                /// </summary>
                public const string Nome = "PD06_NOME";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.Nota con il campo di database PD06_NOTA.
                /// </summary>
                public const string Nota = "PD06_NOTA";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.Provincia con il campo di database PD06_PROVINCIA.
                /// </summary>
                public const string Provincia = "PD06_PROVINCIA";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.Stato con il campo di database PD06_STATO.
                /// </summary>
                public const string Stato = "PD06_STATO";
                /// <summary>
                /// Mappatura della proprietà DipendentePD.Valenza con il campo di database PD06_VALENZA.
                /// </summary>
                public const string Valenza = "PD06_VALENZA";
            }

            /// <summary>
            /// Definisce tutti i valori possibili relativi alla entità DipendentePD.
            /// </summary>
            public static class Informations {

                /// <summary>
                /// Nome di chiave della Entità.
                /// </summary>
                public const string EntityName = "DipendentePD";

                /// <summary>
                /// Nome di chiave della raccolta di entità.
                /// </summary>
                public const string EntitySetName = "DipendentePDSet";

                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.Cap.
                /// </summary>
                public const string Cap = "Cap";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.Citta.
                /// </summary>
                public const string Citta = "Citta";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.CodCausCi03.
                /// </summary>
                public const string CodCausCi03 = "CodCausCi03";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.CodCostPd05.
                /// </summary>
                public const string CodCostPd05 = "CodCostPd05";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.CodDip.
                /// </summary>
                public const string CodDip = "CodDip";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.CodQualPd04.
                /// </summary>
                public const string CodQualPd04 = "CodQualPd04";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.CodRepPd07.
                /// </summary>
                public const string CodRepPd07 = "CodRepPd07";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.CodSqadPd10.
                /// </summary>
                public const string CodSqadPd10 = "CodSqadPd10";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.Cognome.
                /// </summary>
                public const string Cognome = "Cognome";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.CostoRiferimento.
                /// </summary>
                public const string CostoRiferimento = "CostoRiferimento";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.DittaCg18.
                /// </summary>
                public const string DittaCg18 = "DittaCg18";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.FlgRisorsacritica.
                /// </summary>
                public const string FlgRisorsacritica = "FlgRisorsacritica";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.IdmediaCg99.
                /// </summary>
                public const string IdmediaCg99 = "IdmediaCg99";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.IndDismess.
                /// </summary>
                public const string IndDismess = "IndDismess";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.IndIrizzo.
                /// </summary>
                public const string IndIrizzo = "IndIrizzo";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.Nome.
                /// </summary>
                public const string Nome = "Nome";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.Nota.
                /// </summary>
                public const string Nota = "Nota";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.Provincia.
                /// </summary>
                public const string Provincia = "Provincia";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.Stato.
                /// </summary>
                public const string Stato = "Stato";
                /// <summary>
                /// Nome di chiave della proprietà DipendentePD.Valenza.
                /// </summary>
                public const string Valenza = "Valenza";
                /// <summary>
                /// Nome di chiave della proprietà di relazione DipendentePD.CausaleCI.
                /// </summary>
                public const string CausaleCI = "CausaleCI";
                /// <summary>
                /// Nome di chiave della proprietà di relazione DipendentePD.QualificaPD.
                /// </summary>
                public const string QualificaPD = "QualificaPD";
                /// <summary>
                /// Nome di chiave della proprietà di relazione DipendentePD.RepartoPD.
                /// </summary>
                public const string RepartoPD = "RepartoPD";
            }
        }
}
