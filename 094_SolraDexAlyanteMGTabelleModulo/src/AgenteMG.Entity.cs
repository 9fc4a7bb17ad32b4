/*
 * Defines the AgenteMG entity, which maps each property to a column of the table named in
 * DatabaseInformations and raises change notifications whenever a stored value really changes.
 * Relation properties hold a linked entity and copy that entity's key value into a matching
 * internal scalar through GetPropertyValue, so the scalar and the link stay in step. The
 * PubblicazioneAttualeCO link also sets the linked object's parent, copies its Guid into Mg17Guid,
 * keeps a detached instance for GetRemovableEntities and raises
 * OnPubblicazioneAttualePropertyChanged. Equality and hashing rest on Id, and the nested
 * AgenteMGKey reads and writes that Id through its owning entity when it has one.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using _ContractTypes = SolraDex.Alyante.MG_TabelleModulo.Contracts;
    using _Entities_4500 = SolraDex.Alyante.CO_Extendibility;
    using _Entities_4800 = SolraDex.Alyante.CO_TabelleModulo;
    
    /// <summary>
    /// MetadataType links this class to AgenteMG_Validations for attribute lookup. DataContract
    /// with IsReference = true makes the DataContractSerializer keep object identity, so an
    /// instance reached twice is written once and then referenced. That matters here because
    /// CapoArea, CapoZonaMG and AgenteMGRiferimento point at other AgenteMG instances and could
    /// form cycles.
    /// </summary>
    [MetadataType(typeof(AgenteMG_Validations))]
    [DataContract(IsReference = true)]
    public class AgenteMG : BaseEntity, IEntityWithTypedKey<AgenteMG.AgenteMGKey>, IWithPubblicazioneAttuale {
        
        /// <summary>
        /// Backing fields for the scalar properties. Nullable types hold columns that may be empty,
        /// while plain value types always hold a value and start at their default (0, or
        /// Guid.Empty) until assigned. Fields are written directly only in the constructor;
        /// elsewhere they change through their property setters so notifications fire.
        /// </summary>
        private Nullable<int> _agerifMg17;
        
        private int _anagenCg16;
        
        private Nullable<int> _capoareaMg17;
        
        private Nullable<int> _capozonaMg17;
        
        private Nullable<decimal> _cliforCg44;
        
        private string _codProvscPa10;
        
        private Nullable<decimal> _codTabprov;
        
        private Nullable<System.DateTime> _datacanc;
        
        private Nullable<System.DateTime> _datafineman;
        
        private Nullable<System.DateTime> _datainman;
        
        private Nullable<System.DateTime> _datainrapp;
        
        private Nullable<System.DateTime> _dataiscr;
        
        private decimal _dittaCg18;
        
        private Nullable<decimal> _flgAdegdelta;
        
        private Nullable<decimal> _flgAdeguamscmag;
        
        private decimal _flgRegimeart;
        
        private decimal _flgRegimecl;
        
        /// <summary>
        /// The only value compared by Equals and hashed by GetHashCode, and the value exposed by
        /// AgenteMGKey.Id.
        /// </summary>
        private int _id;
        
        private Nullable<decimal> _identifcol;
        
        private Nullable<decimal> _identifriga;
        
        private Nullable<decimal> _identiftab;
        
        private Nullable<long> _idLp09;
        
        private Nullable<decimal> _idmediaCg99;
        
        private Nullable<decimal> _indBaseimpmag;
        
        private Nullable<decimal> _indBaseimpsc;
        
        private Nullable<decimal> _indCalcscmag;
        
        private decimal _indPrefstdoc;
        
        private Nullable<decimal> _indPriorcliart;
        
        private Nullable<decimal> _indStdistenas;
        
        private decimal _indTipoage;
        
        private decimal _indTipoliq;
        
        private Nullable<decimal> _indTipolisfix;
        
        private string _matrenasarco;
        
        private string _mg17AgenteMG;
        
        /// <summary>
        /// Receives a fresh Guid in the constructor and is overwritten with the publication's Guid
        /// whenever a non-null PubblicazioneAttualeCO is attached.
        /// </summary>
        private System.Guid _mg17Guid;
        
        private Nullable<decimal> _numlisfix;
        
        private Nullable<decimal> _numsoci;
        
        private decimal _perprov;
        
        private decimal _regimeprov;
        
        private Nullable<decimal> _rigacolprov;
        
        private Nullable<byte> _tipoagenteMg1p;
        
        private Nullable<decimal> _tipocfCg44;
        
        private decimal _tipomand;
        
        private decimal _tiporappor;
        
        private Nullable<decimal> _tiposoc;
        
        /// <summary>
        /// Called last by the public constructor. It assigns through the property, so change
        /// notifications are raised. A new Guid differs from the default Guid.Empty, so the
        /// setter's equality guard lets the assignment through.
        /// </summary>
        private void PartialConstructor() {
            this.Mg17Guid = System.Guid.NewGuid();
        }
        
        /// <summary>
        /// Supplies the constant that IWithPubblicazioneAttuale.EntityCode returns. The getter
        /// starts from 0 and passes it by ref, so whatever this method writes is the final result.
        /// </summary>
        private void PreGet_EntityCode(ref int entityCode) {
            entityCode = 9;
        }
        
        /// <summary>
        /// Runs once before the type is first used. It registers an
        /// AssociatedMetadataTypeTypeDescriptionProvider, so TypeDescriptor-based attribute reads
        /// on AgenteMG also see the attributes declared on AgenteMG_Validations.
        /// </summary>
        static AgenteMG() {
            global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AgenteMG), typeof(AgenteMG_Validations)), typeof(AgenteMG));
        }
        
        /// <summary>
        /// Writes the two type indicators straight to their fields, so no notifications fire for
        /// them. Only then does PartialConstructor run, the one step here that goes through a
        /// property setter.
        /// </summary>
        public AgenteMG() {
            this._indTipoage = new decimal(0);
            this._indTipoliq = new decimal(0);
            this.PartialConstructor();
        }
        
        /// <summary>
        /// Internal scalar holding the Id of the linked AgenteMGRiferimento. Its private setter is
        /// used by that relation setter, so code outside this class reads it but cannot assign it
        /// through this property.
        /// </summary>
        [WellFormedNumber(4, 0)]
        [DataMember()]
        internal Nullable<int> AgerifMg17 {
            get {
                return this._agerifMg17;
            }
            private set {
                // object.Equals boxes both sides and compares them by value. Assigning null over
                // null, or 5 over 5, raises no events. A real change raises OnPropertyChanging
                // before the field is written and OnPropertyChanged after it. Every property
                // setter in this class follows the same guard and order.
                if ((object.Equals(value, this._agerifMg17) == false)) {
                    this.OnPropertyChanging("AgerifMg17");
                    this._agerifMg17 = value;
                    this.OnPropertyChanged("AgerifMg17");
                }
            }
        }
        
        /// <summary>
        /// Non-nullable int, so it cannot hold null. When AnagraficaGeneraleCO is cleared, its
        /// setter writes 0 here instead.
        /// </summary>
        [WellFormedNumber(10, 0)]
        [DataMember()]
        [Mandatory()]
        internal int AnagenCg16 {
            get {
                return this._anagenCg16;
            }
            private set {
                if ((object.Equals(value, this._anagenCg16) == false)) {
                    this.OnPropertyChanging("AnagenCg16");
                    this._anagenCg16 = value;
                    this.OnPropertyChanged("AnagenCg16");
                }
            }
        }
        
        /// <summary>
        /// Mirrors CapoArea's Id. The CapoArea setter sets it to null when the relation is cleared.
        /// </summary>
        [WellFormedNumber(4, 0)]
        [DataMember()]
        internal Nullable<int> CapoareaMg17 {
            get {
                return this._capoareaMg17;
            }
            private set {
                if ((object.Equals(value, this._capoareaMg17) == false)) {
                    this.OnPropertyChanging("CapoareaMg17");
                    this._capoareaMg17 = value;
                    this.OnPropertyChanged("CapoareaMg17");
                }
            }
        }
        
        /// <summary>
        /// Mirrors CapoZonaMG's Id, written only by that relation's setter in this class.
        /// </summary>
        [WellFormedNumber(4, 0)]
        [DataMember()]
        internal Nullable<int> CapozonaMg17 {
            get {
                return this._capozonaMg17;
            }
            private set {
                if ((object.Equals(value, this._capozonaMg17) == false)) {
                    this.OnPropertyChanging("CapozonaMg17");
                    this._capozonaMg17 = value;
                    this.OnPropertyChanged("CapozonaMg17");
                }
            }
        }
        
        /// <summary>
        /// One half of the pair filled from Fornitore, alongside TipocfCg44. Both are set to values
        /// or to null together.
        /// </summary>
        [WellFormedNumber(8, 0)]
        [DataMember()]
        internal Nullable<decimal> CliforCg44 {
            get {
                return this._cliforCg44;
            }
            private set {
                if ((object.Equals(value, this._cliforCg44) == false)) {
                    this.OnPropertyChanging("CliforCg44");
                    this._cliforCg44 = value;
                    this.OnPropertyChanged("CliforCg44");
                }
            }
        }
        
        /// <summary>
        /// String comparison in the guard is by value, ordinal and case-sensitive. Replacing "ab"
        /// with another "ab" instance raises nothing, while replacing it with "AB" raises both
        /// notifications.
        /// </summary>
        [MaxTextLength(20)]
        [DataMember()]
        public string CodProvscPa10 {
            get {
                return this._codProvscPa10;
            }
            set {
                if ((object.Equals(value, this._codProvscPa10) == false)) {
                    this.OnPropertyChanging("CodProvscPa10");
                    this._codProvscPa10 = value;
                    this.OnPropertyChanged("CodProvscPa10");
                }
            }
        }
        
        /// <summary>
        /// Public decimal code. For decimals the guard compares numeric value, so 3 and 3.0 count
        /// as equal and the first scale is kept.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> CodTabprov {
            get {
                return this._codTabprov;
            }
            set {
                if ((object.Equals(value, this._codTabprov) == false)) {
                    this.OnPropertyChanging("CodTabprov");
                    this._codTabprov = value;
                    this.OnPropertyChanged("CodTabprov");
                }
            }
        }
        
        /// <summary>
        /// DateTime equality compares Ticks only and ignores Kind. Assigning a Utc value with the
        /// same ticks as the stored Local value is treated as no change, and the stored Kind stays
        /// Local. The other date properties below behave the same way.
        /// </summary>
        [DataMember()]
        public Nullable<System.DateTime> Datacanc {
            get {
                return this._datacanc;
            }
            set {
                if ((object.Equals(value, this._datacanc) == false)) {
                    this.OnPropertyChanging("Datacanc");
                    this._datacanc = value;
                    this.OnPropertyChanged("Datacanc");
                }
            }
        }
        
        /// <summary>
        /// Nullable date compared under the same Ticks-only rule as Datacanc.
        /// </summary>
        [DataMember()]
        public Nullable<System.DateTime> Datafineman {
            get {
                return this._datafineman;
            }
            set {
                if ((object.Equals(value, this._datafineman) == false)) {
                    this.OnPropertyChanging("Datafineman");
                    this._datafineman = value;
                    this.OnPropertyChanged("Datafineman");
                }
            }
        }
        
        /// <summary>
        /// Nullable date. Assigning null over a stored date is a change and raises both
        /// notifications.
        /// </summary>
        [DataMember()]
        public Nullable<System.DateTime> Datainman {
            get {
                return this._datainman;
            }
            set {
                if ((object.Equals(value, this._datainman) == false)) {
                    this.OnPropertyChanging("Datainman");
                    this._datainman = value;
                    this.OnPropertyChanged("Datainman");
                }
            }
        }
        
        [DataMember()]
        public Nullable<System.DateTime> Datainrapp {
            get {
                return this._datainrapp;
            }
            set {
                if ((object.Equals(value, this._datainrapp) == false)) {
                    this.OnPropertyChanging("Datainrapp");
                    this._datainrapp = value;
                    this.OnPropertyChanged("Datainrapp");
                }
            }
        }
        
        [DataMember()]
        public Nullable<System.DateTime> Dataiscr {
            get {
                return this._dataiscr;
            }
            set {
                if ((object.Equals(value, this._dataiscr) == false)) {
                    this.OnPropertyChanging("Dataiscr");
                    this._dataiscr = value;
                    this.OnPropertyChanged("Dataiscr");
                }
            }
        }
        
        /// <summary>
        /// Mandatory internal decimal with a private setter. No relation property in this class
        /// writes it, and it stays 0 in a new instance until set by other means.
        /// </summary>
        [WellFormedNumber(5, 0)]
        [DataMember()]
        [Mandatory()]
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
        /// Nullable flag. Stored 1 followed by an assignment of 1.0m is equal by value, so no
        /// notification fires and the stored scale stays unchanged.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember()]
        public Nullable<decimal> FlgAdegdelta {
            get {
                return this._flgAdegdelta;
            }
            set {
                if ((object.Equals(value, this._flgAdegdelta) == false)) {
                    this.OnPropertyChanging("FlgAdegdelta");
                    this._flgAdegdelta = value;
                    this.OnPropertyChanged("FlgAdegdelta");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(1, 0)]
        public Nullable<decimal> FlgAdeguamscmag {
            get {
                return this._flgAdeguamscmag;
            }
            set {
                if ((object.Equals(value, this._flgAdeguamscmag) == false)) {
                    this.OnPropertyChanging("FlgAdeguamscmag");
                    this._flgAdeguamscmag = value;
                    this.OnPropertyChanged("FlgAdeguamscmag");
                }
            }
        }
        
        /// <summary>
        /// Mandatory non-nullable decimal flag. A new instance holds 0 here until assigned.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember()]
        [Mandatory()]
        public decimal FlgRegimeart {
            get {
                return this._flgRegimeart;
            }
            set {
                if ((object.Equals(value, this._flgRegimeart) == false)) {
                    this.OnPropertyChanging("FlgRegimeart");
                    this._flgRegimeart = value;
                    this.OnPropertyChanged("FlgRegimeart");
                }
            }
        }
        
        [WellFormedNumber(1, 0)]
        [DataMember()]
        [Mandatory()]
        public decimal FlgRegimecl {
            get {
                return this._flgRegimecl;
            }
            set {
                if ((object.Equals(value, this._flgRegimecl) == false)) {
                    this.OnPropertyChanging("FlgRegimecl");
                    this._flgRegimecl = value;
                    this.OnPropertyChanged("FlgRegimecl");
                }
            }
        }
        
        /// <summary>
        /// Public to read, private to write. Besides serialization, the nested AgenteMGKey can
        /// assign it because nested types reach private members. Changing Id changes both Equals
        /// and GetHashCode results, so an instance already stored in a hash-based collection would
        /// no longer be found.
        /// </summary>
        [WellFormedNumber(4, 0)]
        [DataMember()]
        [Mandatory()]
        public int Id {
            get {
                return this._id;
            }
            private set {
                if ((object.Equals(value, this._id) == false)) {
                    this.OnPropertyChanging("Id");
                    this._id = value;
                    this.OnPropertyChanged("Id");
                }
            }
        }
        
        /// <summary>
        /// Nullable decimal with the same value-based change guard as the other decimals.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> Identifcol {
            get {
                return this._identifcol;
            }
            set {
                if ((object.Equals(value, this._identifcol) == false)) {
                    this.OnPropertyChanging("Identifcol");
                    this._identifcol = value;
                    this.OnPropertyChanged("Identifcol");
                }
            }
        }
        
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> Identifriga {
            get {
                return this._identifriga;
            }
            set {
                if ((object.Equals(value, this._identifriga) == false)) {
                    this.OnPropertyChanging("Identifriga");
                    this._identifriga = value;
                    this.OnPropertyChanged("Identifriga");
                }
            }
        }
        
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> Identiftab {
            get {
                return this._identiftab;
            }
            set {
                if ((object.Equals(value, this._identiftab) == false)) {
                    this.OnPropertyChanging("Identiftab");
                    this._identiftab = value;
                    this.OnPropertyChanged("Identiftab");
                }
            }
        }
        
        /// <summary>
        /// Nullable long mirroring PrioritaListini's Id. The relation setter unboxes that Id as
        /// long.
        /// </summary>
        [DataMember()]
        internal Nullable<long> IdLp09 {
            get {
                return this._idLp09;
            }
            private set {
                if ((object.Equals(value, this._idLp09) == false)) {
                    this.OnPropertyChanging("IdLp09");
                    this._idLp09 = value;
                    this.OnPropertyChanged("IdLp09");
                }
            }
        }
        
        /// <summary>
        /// Public nullable decimal. Null and any number compare unequal, so switching between them
        /// always notifies.
        /// </summary>
        [WellFormedNumber(12, 0)]
        [DataMember()]
        public Nullable<decimal> IdmediaCg99 {
            get {
                return this._idmediaCg99;
            }
            set {
                if ((object.Equals(value, this._idmediaCg99) == false)) {
                    this.OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }
        
        /// <summary>
        /// Nullable decimal indicator, writable by any caller.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> IndBaseimpmag {
            get {
                return this._indBaseimpmag;
            }
            set {
                if ((object.Equals(value, this._indBaseimpmag) == false)) {
                    this.OnPropertyChanging("IndBaseimpmag");
                    this._indBaseimpmag = value;
                    this.OnPropertyChanged("IndBaseimpmag");
                }
            }
        }
        
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> IndBaseimpsc {
            get {
                return this._indBaseimpsc;
            }
            set {
                if ((object.Equals(value, this._indBaseimpsc) == false)) {
                    this.OnPropertyChanging("IndBaseimpsc");
                    this._indBaseimpsc = value;
                    this.OnPropertyChanged("IndBaseimpsc");
                }
            }
        }
        
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> IndCalcscmag {
            get {
                return this._indCalcscmag;
            }
            set {
                if ((object.Equals(value, this._indCalcscmag) == false)) {
                    this.OnPropertyChanging("IndCalcscmag");
                    this._indCalcscmag = value;
                    this.OnPropertyChanged("IndCalcscmag");
                }
            }
        }
        
        /// <summary>
        /// Mandatory indicator. Being non-nullable, it reads 0 until assigned.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember()]
        [Mandatory()]
        public decimal IndPrefstdoc {
            get {
                return this._indPrefstdoc;
            }
            set {
                if ((object.Equals(value, this._indPrefstdoc) == false)) {
                    this.OnPropertyChanging("IndPrefstdoc");
                    this._indPrefstdoc = value;
                    this.OnPropertyChanged("IndPrefstdoc");
                }
            }
        }
        
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> IndPriorcliart {
            get {
                return this._indPriorcliart;
            }
            set {
                if ((object.Equals(value, this._indPriorcliart) == false)) {
                    this.OnPropertyChanging("IndPriorcliart");
                    this._indPriorcliart = value;
                    this.OnPropertyChanged("IndPriorcliart");
                }
            }
        }
        
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> IndStdistenas {
            get {
                return this._indStdistenas;
            }
            set {
                if ((object.Equals(value, this._indStdistenas) == false)) {
                    this.OnPropertyChanging("IndStdistenas");
                    this._indStdistenas = value;
                    this.OnPropertyChanged("IndStdistenas");
                }
            }
        }
        
        /// <summary>
        /// Set to 0 directly in the constructor. Its range attribute names TipoAgenteMG, but it is
        /// independent of the TipoAgenteMG relation and of TipoagenteMg1p: assigning that relation
        /// changes neither this value nor any code here that derives it.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [RangeOfValuesAttribute(RangeName="TipoAgenteMG")]
        [DataMember()]
        [Mandatory()]
        public decimal IndTipoage {
            get {
                return this._indTipoage;
            }
            set {
                if ((object.Equals(value, this._indTipoage) == false)) {
                    this.OnPropertyChanging("IndTipoage");
                    this._indTipoage = value;
                    this.OnPropertyChanged("IndTipoage");
                }
            }
        }
        
        /// <summary>
        /// Also set to 0 directly in the constructor, with no notification at that point.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [RangeOfValuesAttribute(RangeName="TipoLiquidazioneMG")]
        [DataMember()]
        [Mandatory()]
        public decimal IndTipoliq {
            get {
                return this._indTipoliq;
            }
            set {
                if ((object.Equals(value, this._indTipoliq) == false)) {
                    this.OnPropertyChanging("IndTipoliq");
                    this._indTipoliq = value;
                    this.OnPropertyChanged("IndTipoliq");
                }
            }
        }
        
        /// <summary>
        /// Nullable decimal indicator with no relation tied to it.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> IndTipolisfix {
            get {
                return this._indTipolisfix;
            }
            set {
                if ((object.Equals(value, this._indTipolisfix) == false)) {
                    this.OnPropertyChanging("IndTipolisfix");
                    this._indTipolisfix = value;
                    this.OnPropertyChanged("IndTipolisfix");
                }
            }
        }
        
        /// <summary>
        /// Public string with the same ordinal, case-sensitive guard as CodProvscPa10.
        /// </summary>
        [MaxTextLength(16)]
        [DataMember()]
        public string Matrenasarco {
            get {
                return this._matrenasarco;
            }
            set {
                if ((object.Equals(value, this._matrenasarco) == false)) {
                    this.OnPropertyChanging("Matrenasarco");
                    this._matrenasarco = value;
                    this.OnPropertyChanged("Matrenasarco");
                }
            }
        }
        
        /// <summary>
        /// Mandatory string that a new instance leaves null until a caller assigns it.
        /// </summary>
        [MaxTextLength(20)]
        [DataMember()]
        [Mandatory()]
        public string Mg17AgenteMG {
            get {
                return this._mg17AgenteMG;
            }
            set {
                if ((object.Equals(value, this._mg17AgenteMG) == false)) {
                    this.OnPropertyChanging("Mg17AgenteMG");
                    this._mg17AgenteMG = value;
                    this.OnPropertyChanged("Mg17AgenteMG");
                }
            }
        }
        
        /// <summary>
        /// Public setter, so callers can replace the generated Guid. Attaching a non-null
        /// PubblicazioneAttualeCO overwrites it again with that object's Guid.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        public System.Guid Mg17Guid {
            get {
                return this._mg17Guid;
            }
            set {
                if ((object.Equals(value, this._mg17Guid) == false)) {
                    this.OnPropertyChanging("Mg17Guid");
                    this._mg17Guid = value;
                    this.OnPropertyChanged("Mg17Guid");
                }
            }
        }
        
        /// <summary>
        /// Nullable decimal with no relation tied to it.
        /// </summary>
        [WellFormedNumber(3, 0)]
        [DataMember()]
        public Nullable<decimal> Numlisfix {
            get {
                return this._numlisfix;
            }
            set {
                if ((object.Equals(value, this._numlisfix) == false)) {
                    this.OnPropertyChanging("Numlisfix");
                    this._numlisfix = value;
                    this.OnPropertyChanged("Numlisfix");
                }
            }
        }
        
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> Numsoci {
            get {
                return this._numsoci;
            }
            set {
                if ((object.Equals(value, this._numsoci) == false)) {
                    this.OnPropertyChanging("Numsoci");
                    this._numsoci = value;
                    this.OnPropertyChanged("Numsoci");
                }
            }
        }
        
        /// <summary>
        /// The only scalar here whose WellFormedNumber attribute has a non-zero second argument.
        /// Because decimal equality ignores scale, storing 12.5 and then assigning 12.500 is no
        /// change, and 12.5 stays stored.
        /// </summary>
        [WellFormedNumber(6, 3)]
        [DataMember()]
        [Mandatory()]
        public decimal Perprov {
            get {
                return this._perprov;
            }
            set {
                if ((object.Equals(value, this._perprov) == false)) {
                    this.OnPropertyChanging("Perprov");
                    this._perprov = value;
                    this.OnPropertyChanged("Perprov");
                }
            }
        }
        
        /// <summary>
        /// Mandatory decimal reading 0 until assigned.
        /// </summary>
        [WellFormedNumber(3, 0)]
        [DataMember()]
        [Mandatory()]
        public decimal Regimeprov {
            get {
                return this._regimeprov;
            }
            set {
                if ((object.Equals(value, this._regimeprov) == false)) {
                    this.OnPropertyChanging("Regimeprov");
                    this._regimeprov = value;
                    this.OnPropertyChanged("Regimeprov");
                }
            }
        }
        
        /// <summary>
        /// Nullable decimal, changed only through its public setter.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember()]
        public Nullable<decimal> Rigacolprov {
            get {
                return this._rigacolprov;
            }
            set {
                if ((object.Equals(value, this._rigacolprov) == false)) {
                    this.OnPropertyChanging("Rigacolprov");
                    this._rigacolprov = value;
                    this.OnPropertyChanged("Rigacolprov");
                }
            }
        }
        
        /// <summary>
        /// Nullable byte mirroring TipoAgenteMG's Codice. Only that relation setter and
        /// serialization write it.
        /// </summary>
        [DataMember()]
        internal Nullable<byte> TipoagenteMg1p {
            get {
                return this._tipoagenteMg1p;
            }
            private set {
                if ((object.Equals(value, this._tipoagenteMg1p) == false)) {
                    this.OnPropertyChanging("TipoagenteMg1p");
                    this._tipoagenteMg1p = value;
                    this.OnPropertyChanged("TipoagenteMg1p");
                }
            }
        }
        
        /// <summary>
        /// The second value copied from Fornitore, written right after CliforCg44. Each assignment
        /// raises its own pair of notifications.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember()]
        internal Nullable<decimal> TipocfCg44 {
            get {
                return this._tipocfCg44;
            }
            private set {
                if ((object.Equals(value, this._tipocfCg44) == false)) {
                    this.OnPropertyChanging("TipocfCg44");
                    this._tipocfCg44 = value;
                    this.OnPropertyChanged("TipocfCg44");
                }
            }
        }
        
        /// <summary>
        /// Mandatory non-nullable decimal, 0 in a new instance.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember()]
        [Mandatory()]
        public decimal Tipomand {
            get {
                return this._tipomand;
            }
            set {
                if ((object.Equals(value, this._tipomand) == false)) {
                    this.OnPropertyChanging("Tipomand");
                    this._tipomand = value;
                    this.OnPropertyChanged("Tipomand");
                }
            }
        }
        
        /// <summary>
        /// Mandatory non-nullable decimal, 0 in a new instance.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember()]
        [Mandatory()]
        public decimal Tiporappor {
            get {
                return this._tiporappor;
            }
            set {
                if ((object.Equals(value, this._tiporappor) == false)) {
                    this.OnPropertyChanging("Tiporappor");
                    this._tiporappor = value;
                    this.OnPropertyChanged("Tiporappor");
                }
            }
        }
        
        /// <summary>
        /// Nullable decimal with the common setter guard.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember()]
        public Nullable<decimal> Tiposoc {
            get {
                return this._tiposoc;
            }
            set {
                if ((object.Equals(value, this._tiposoc) == false)) {
                    this.OnPropertyChanging("Tiposoc");
                    this._tiposoc = value;
                    this.OnPropertyChanged("Tiposoc");
                }
            }
        }
        
        /// <summary>
        /// Casts the base class's key to the typed AgenteMGKey. The cast assumes the base key was
        /// built by one of the CreateKey overrides below, both of which return AgenteMGKey.
        /// </summary>
        public AgenteMGKey CurrentKey {
            get {
                return ((AgenteMGKey)(((IEntityWithKey)(this)).CurrentKey));
            }
        }
        
        /// <summary>
        /// Holds the publication instance most recently detached by setting PubblicazioneAttualeCO
        /// to null. GetRemovableEntities hands it to the base class.
        /// </summary>
        [DataMember()]
        internal _Entities_4500.PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO {
            get;
            set;
        }
        
        /// <summary>
        /// Internal-relation setter. It validates first, then notifies, records or adopts the
        /// instance, copies its Guid, raises the publication event, and notifies again. Keep this
        /// order: the validation call runs before any state changes, so it sees the old value.
        /// </summary>
        [InternalSingleRelationAttribute()]
        [DataMember()]
        public _Entities_4500.PubblicazioneAttualeCO PubblicazioneAttualeCO {
            get {
                return this._pubblicazioneAttualeCO;
            }
            internal set {
                if ((object.Equals(value, this._pubblicazioneAttualeCO) == false)) {
                    // Receives the relation name, the name of the removed-instance property and
                    // the new value, and runs before any field is touched.
                    this.ValidateInternalRelationCondition<_Entities_4500.PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);
                    this.OnPropertyChanging("PubblicazioneAttualeCO");
                    // Only a switch to null stores the old instance as removed. Replacing one
                    // non-null instance with another leaves RemovedPubblicazioneAttualeCO
                    // unchanged.
                    if ((value == null)) {
                        this.RemovedPubblicazioneAttualeCO = this._pubblicazioneAttualeCO;
                    }
                    else {
                        // Makes this AgenteMG the parent of the incoming instance before it is
                        // stored.
                        value.ParentEntity = this;
                    }
                    this._pubblicazioneAttualeCO = value;
                    if ((value != null)) {
                        // Keeps Mg17Guid equal to the attached publication's Guid. When the link
                        // is cleared, Mg17Guid keeps its last value.
                        this.Mg17Guid = ((System.Guid)(value.GetPropertyValue("Guid")));
                    }
                    // Fires only when handlers are attached. It passes the new value, which is
                    // null after a detach.
                    if ((this.OnPubblicazioneAttualePropertyChanged != null)) this.OnPubblicazioneAttualePropertyChanged(this, new SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs(value));
                    this.OnPropertyChanged("PubblicazioneAttualeCO");
                }
            }
        }
        
        private _Entities_4500.PubblicazioneAttualeCO _pubblicazioneAttualeCO;
        
        /// <summary>
        /// Self-reference to another AgenteMG. Setting it copies that entity's Id into AgerifMg17,
        /// and clearing it sets AgerifMg17 to null.
        /// </summary>
        [ExternalRelationAttribute()]
        [DataMember()]
        public AgenteMG AgenteMGRiferimento {
            get {
                return this._agenteMGRiferimento;
            }
            set {
                if ((object.Equals(value, this._agenteMGRiferimento) == false)) {
                    this.OnPropertyChanging("AgenteMGRiferimento");
                    this._agenteMGRiferimento = value;
                    if ((value != null)) {
                        // An unboxing cast: GetPropertyValue must return a boxed int exactly. A
                        // boxed long or decimal throws InvalidCastException. The other relation
                        // setters carry the same requirement for their own target types.
                        this.AgerifMg17 = ((int)(value.GetPropertyValue("Id")));
                    }
                    else {
                        this.AgerifMg17 = null;
                    }
                    this.OnPropertyChanged("AgenteMGRiferimento");
                }
            }
        }
        
        private AgenteMG _agenteMGRiferimento;
        
        /// <summary>
        /// Self-reference whose Id is mirrored in CapoareaMg17, following the same set-or-null
        /// pattern as AgenteMGRiferimento.
        /// </summary>
        [ExternalRelationAttribute()]
        [DataMember()]
        public AgenteMG CapoArea {
            get {
                return this._capoArea;
            }
            set {
                if ((object.Equals(value, this._capoArea) == false)) {
                    this.OnPropertyChanging("CapoArea");
                    this._capoArea = value;
                    if ((value != null)) {
                        this.CapoareaMg17 = ((int)(value.GetPropertyValue("Id")));
                    }
                    else {
                        this.CapoareaMg17 = null;
                    }
                    this.OnPropertyChanged("CapoArea");
                }
            }
        }
        
        private AgenteMG _capoArea;
        
        /// <summary>
        /// Self-reference whose Id is mirrored in CapozonaMg17.
        /// </summary>
        [ExternalRelationAttribute()]
        [DataMember()]
        public AgenteMG CapoZonaMG {
            get {
                return this._capoZonaMG;
            }
            set {
                if ((object.Equals(value, this._capoZonaMG) == false)) {
                    this.OnPropertyChanging("CapoZonaMG");
                    this._capoZonaMG = value;
                    if ((value != null)) {
                        this.CapozonaMg17 = ((int)(value.GetPropertyValue("Id")));
                    }
                    else {
                        this.CapozonaMg17 = null;
                    }
                    this.OnPropertyChanged("CapoZonaMG");
                }
            }
        }
        
        private AgenteMG _capoZonaMG;
        
        /// <summary>
        /// Mandatory relation whose Codice is copied into AnagenCg16 as an int.
        /// </summary>
        [ExternalRelationAttribute()]
        [DataMember()]
        [Mandatory()]
        public _Entities_4800.AnagraficaGeneraleCO AnagraficaGeneraleCO {
            get {
                return this._anagraficaGeneraleCO;
            }
            set {
                if ((object.Equals(value, this._anagraficaGeneraleCO) == false)) {
                    this.OnPropertyChanging("AnagraficaGeneraleCO");
                    this._anagraficaGeneraleCO = value;
                    if ((value != null)) {
                        this.AnagenCg16 = ((int)(value.GetPropertyValue("Codice")));
                    }
                    else {
                        // AnagenCg16 is a non-nullable int, so clearing the relation stores 0
                        // rather than null.
                        this.AnagenCg16 = 0;
                    }
                    this.OnPropertyChanged("AnagraficaGeneraleCO");
                }
            }
        }
        
        private _Entities_4800.AnagraficaGeneraleCO _anagraficaGeneraleCO;
        
        /// <summary>
        /// A two-part key: CliFor and TipoCf are both read from the linked entity and unboxed as
        /// decimal, then stored into their nullable scalars. Clearing the link nulls both.
        /// </summary>
        [ExternalRelationAttribute()]
        [DataMember()]
        public ClienteFornitoreMG Fornitore {
            get {
                return this._fornitore;
            }
            set {
                if ((object.Equals(value, this._fornitore) == false)) {
                    this.OnPropertyChanging("Fornitore");
                    this._fornitore = value;
                    if ((value != null)) {
                        this.CliforCg44 = ((decimal)(value.GetPropertyValue("CliFor")));
                        this.TipocfCg44 = ((decimal)(value.GetPropertyValue("TipoCf")));
                    }
                    else {
                        this.CliforCg44 = null;
                        this.TipocfCg44 = null;
                    }
                    this.OnPropertyChanged("Fornitore");
                }
            }
        }
        
        private ClienteFornitoreMG _fornitore;
        
        /// <summary>
        /// Copies the linked entity's Id, unboxed as long, into IdLp09.
        /// </summary>
        [ExternalRelationAttribute()]
        [DataMember()]
        public PrioritaListiniParametriciMG PrioritaListini {
            get {
                return this._prioritaListini;
            }
            set {
                if ((object.Equals(value, this._prioritaListini) == false)) {
                    this.OnPropertyChanging("PrioritaListini");
                    this._prioritaListini = value;
                    if ((value != null)) {
                        this.IdLp09 = ((long)(value.GetPropertyValue("Id")));
                    }
                    else {
                        this.IdLp09 = null;
                    }
                    this.OnPropertyChanged("PrioritaListini");
                }
            }
        }
        
        private PrioritaListiniParametriciMG _prioritaListini;
        
        /// <summary>
        /// Copies the linked entity's Codice into TipoagenteMg1p. Clearing the link nulls it.
        /// </summary>
        [ExternalRelationAttribute()]
        [DataMember()]
        public TipoAgenteMG TipoAgenteMG {
            get {
                return this._tipoAgenteMG;
            }
            set {
                if ((object.Equals(value, this._tipoAgenteMG) == false)) {
                    this.OnPropertyChanging("TipoAgenteMG");
                    this._tipoAgenteMG = value;
                    if ((value != null)) {
                        // The unboxing needs GetPropertyValue to return a boxed byte. A boxed int
                        // with the same numeric value still throws InvalidCastException.
                        this.TipoagenteMg1p = ((byte)(value.GetPropertyValue("Codice")));
                    }
                    else {
                        this.TipoagenteMg1p = null;
                    }
                    this.OnPropertyChanged("TipoAgenteMG");
                }
            }
        }
        
        private TipoAgenteMG _tipoAgenteMG;
        
        /// <summary>
        /// Constant entity name, equal to Informations.EntityName.
        /// </summary>
        string IWithPubblicazioneAttuale.EntityName {
            get {
                return "AgenteMG";
            }
        }
        
        /// <summary>
        /// Exposes the typed relation through the interface contract. It returns null when no
        /// publication is attached.
        /// </summary>
        IPubblicazioneAttualeContract IWithPubblicazioneAttuale.PubblicazioneAttuale {
            get {
                return this.PubblicazioneAttualeCO;
            }
        }
        
        /// <summary>
        /// Returns Mg17Guid, which equals the publication's Guid once one has been attached through
        /// PubblicazioneAttualeCO.
        /// </summary>
        System.Guid IWithPubblicazioneAttuale.Guid {
            get {
                return this.Mg17Guid;
            }
        }
        
        /// <summary>
        /// Starts from 0 and lets PreGet_EntityCode overwrite it, so the result is the constant set
        /// there.
        /// </summary>
        int IWithPubblicazioneAttuale.EntityCode {
            get {
                int result = 0;
                this.PreGet_EntityCode(ref result);
                return result;
            }
        }
        
        /// <summary>
        /// This entity has no extra parameters for the publication contract, so it returns null
        /// rather than an empty array.
        /// </summary>
        object[] IWithPubblicazioneAttuale.AdditionalParams {
            get {
                return null;
            }
        }
        
        /// <summary>
        /// Builds a publication instance and applies its defaults but does not link it. To attach
        /// it, assign the result to PubblicazioneAttualeCO, which sets its parent and copies its
        /// Guid into Mg17Guid.
        /// </summary>
        public _Entities_4500.PubblicazioneAttualeCO CreateNewEntityPubblicazioneAttualeCO() {
            _Entities_4500.PubblicazioneAttualeCO result = new _Entities_4500.PubblicazioneAttualeCO();
            result.InitializeWithDefaults();
            return result;
        }
        
        /// <summary>
        /// Each SetExternal method passes a relation name and a typed key to the base LoadExternal.
        /// The names match the relation property names listed in Informations. The three
        /// self-references take AgenteMGKey.
        /// </summary>
        public void SetExternal_AgenteMGRiferimento_FromKey(AgenteMGKey externalKey) {
            base.LoadExternal("AgenteMGRiferimento", externalKey);
        }
        
        public void SetExternal_CapoArea_FromKey(AgenteMGKey externalKey) {
            base.LoadExternal("CapoArea", externalKey);
        }
        
        public void SetExternal_CapoZonaMG_FromKey(AgenteMGKey externalKey) {
            base.LoadExternal("CapoZonaMG", externalKey);
        }
        
        /// <summary>
        /// Takes the key type nested in AnagraficaGeneraleCO. The relation name passed matches the
        /// property of the same name.
        /// </summary>
        public void SetExternal_AnagraficaGeneraleCO_FromKey(_Entities_4800.AnagraficaGeneraleCO.AnagraficaGeneraleCOKey externalKey) {
            base.LoadExternal("AnagraficaGeneraleCO", externalKey);
        }
        
        /// <summary>
        /// Takes the ClienteFornitoreMG key for the two-part Fornitore relation.
        /// </summary>
        public void SetExternal_Fornitore_FromKey(ClienteFornitoreMG.ClienteFornitoreMGKey externalKey) {
            base.LoadExternal("Fornitore", externalKey);
        }
        
        public void SetExternal_PrioritaListini_FromKey(PrioritaListiniParametriciMG.PrioritaListiniParametriciMGKey externalKey) {
            base.LoadExternal("PrioritaListini", externalKey);
        }
        
        public void SetExternal_TipoAgenteMG_FromKey(TipoAgenteMG.TipoAgenteMGKey externalKey) {
            base.LoadExternal("TipoAgenteMG", externalKey);
        }
        
        /// <summary>
        /// Yields exactly one item, the last detached publication, which is null if nothing has
        /// been detached.
        /// </summary>
        protected override IEnumerable<IEntity> GetRemovableEntities() {
            yield return this.RemovedPubblicazioneAttualeCO;
        }
        
        /// <summary>
        /// Checks run from base equality, to Id, to the base check for added items, to an optional
        /// extension. Any false result stops the chain.
        /// </summary>
        public override bool Equals(object obj) {
            if ((base.Equals(obj) == false)) {
                return false;
            }
            // The direct cast relies on base.Equals having returned true, which this code treats
            // as meaning obj is an AgenteMG.
            AgenteMG other = ((AgenteMG)(obj));
            // Id is boxed and compared by value. Two instances with Id 7 pass this step, while 7
            // and 8 end here with false.
            if ((object.Equals(this.Id, other.Id) == false)) {
                return false;
            }
            if ((base.CustomEqualityEvaluationForAddedItems(other) == false)) {
                return false;
            }
            // The extension hook applies only when this instance's runtime type implements
            // ICanExtendEntityEquals<AgenteMG>. Without it, the result is true at this point.
            ICanExtendEntityEquals<AgenteMG> extender = (this as ICanExtendEntityEquals<AgenteMG>);
            if ((extender == null)) {
                return true;
            }
            return extender.ExtendEquals(other);
        }
        
        /// <summary>
        /// Int32.GetHashCode returns the value itself, so Id 7 hashes to 7. If an extender returns
        /// 3, the result is 7 ^ 3 = 4. Equal objects hash equally as long as the extender's hash
        /// agrees with its ExtendEquals.
        /// </summary>
        public override int GetHashCode() {
            int result = this.Id.GetHashCode();
            ICanExtendEntityEquals<AgenteMG> extender = (this as ICanExtendEntityEquals<AgenteMG>);
            if ((extender == null)) {
                return result;
            }
            return (result ^ extender.ExtendGetHashCode());
        }
        
        /// <summary>
        /// Two null references compare equal. A null left side against a non-null right side gives
        /// false. Otherwise the comparison goes to Equals, including a null right side.
        /// </summary>
        public static bool operator ==(AgenteMG obj, AgenteMG other) {
            if (((object)(obj) == null)) {
                return ((object)(other) == null);
            }
            return obj.Equals(other);
        }
        
        /// <summary>
        /// Reads as (obj == other) == false, so it is always the exact negation of the operator
        /// above.
        /// </summary>
        public static bool operator !=(AgenteMG obj, AgenteMG other) {
            return (obj == other == false);
        }
        
        /// <summary>
        /// Returns a key with no owning entity, whose Id is read from its own field.
        /// </summary>
        public override IEntityKey CreateKey() {
            return new AgenteMGKey();
        }
        
        /// <summary>
        /// Casts the given entity to AgenteMG, so passing any other entity type throws
        /// InvalidCastException.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity) {
            return new AgenteMGKey(((AgenteMG)(currentEntity)));
        }
        
        /// <summary>
        /// Raised only from the PubblicazioneAttualeCO setter, after the new value is stored and
        /// before OnPropertyChanged.
        /// </summary>
        public event EventHandler<PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;
        
        /// <summary>
        /// Typed key with one part, Id. When it has an owner, the owner's Id is the source of
        /// truth. When it has none, the key keeps its own copy.
        /// </summary>
        [DataContract(IsReference = true)]
        public class AgenteMGKey : BaseKey {
            
            private int _id;
            
            public AgenteMGKey() {
            }
            
            public AgenteMGKey(AgenteMG currentEntity) : 
                    base(currentEntity) {
            }
            
            /// <summary>
            /// The getter prefers the owner's Id. For example, a key built from an entity with Id
            /// 12 reports 12, and it reports the new value after that entity's Id changes. An
            /// ownerless key reports the value last set.
            /// </summary>
            [DataMember()]
            public int Id {
                get {
                    if ((this.EntityOwner != null)) {
                        return ((AgenteMG)(this.EntityOwner)).Id;
                    }
                    else {
                        return this._id;
                    }
                }
                // Writes the local copy first and then, if owned, the owner's private Id. This
                // means changing an owned key's Id also changes the entity's equality and hash.
                set {
                    this._id = value;
                    if ((this.EntityOwner != null)) {
                        ((AgenteMG)(this.EntityOwner)).Id = value;
                    }
                }
            }
        }
        
        /// <summary>
        /// Maps each scalar property name to its column name, and gives the table name. Constants
        /// share names with the properties they map.
        /// </summary>
        public static class DatabaseInformations {
            
            public const string TableName = "MG17_AGENTI";
            
            public const string AgerifMg17 = "MG17_IDAGERIF_MG17";
            
            public const string AnagenCg16 = "MG17_ANAGEN_CG16";
            
            public const string CapoareaMg17 = "MG17_IDCAPOAREA_MG17";
            
            public const string CapozonaMg17 = "MG17_IDCAPOZONA_MG17";
            
            public const string CliforCg44 = "MG17_CLIFOR_CG44";
            
            public const string CodProvscPa10 = "MG17_CODPROVSC_PA10";
            
            public const string CodTabprov = "MG17_CODTABPROV";
            
            public const string Datacanc = "MG17_DATACANC";
            
            public const string Datafineman = "MG17_DATAFINEMAN";
            
            public const string Datainman = "MG17_DATAINMAN";
            
            public const string Datainrapp = "MG17_DATAINRAPP";
            
            public const string Dataiscr = "MG17_DATAISCR";
            
            public const string DittaCg18 = "MG17_DITTA_CG18";
            
            public const string FlgAdegdelta = "MG17_FLGADEGDELTA";
            
            public const string FlgAdeguamscmag = "MG17_FLGADEGUAMSCMAG";
            
            public const string FlgRegimeart = "MG17_FLGREGIMEART";
            
            public const string FlgRegimecl = "MG17_FLGREGIMECL";
            
            public const string Id = "MG17_IDAGENTE";
            
            public const string Identifcol = "MG17_IDENTIFCOL";
            
            public const string Identifriga = "MG17_IDENTIFRIGA";
            
            public const string Identiftab = "MG17_IDENTIFTAB";
            
            public const string IdLp09 = "MG17_ID_LP09";
            
            public const string IdmediaCg99 = "MG17_IDMEDIA_CG99";
            
            public const string IndBaseimpmag = "MG17_INDBASEIMPMAG";
            
            public const string IndBaseimpsc = "MG17_INDBASEIMPSC";
            
            public const string IndCalcscmag = "MG17_INDCALCSCMAG";
            
            public const string IndPrefstdoc = "MG17_INDPREFSTDOC";
            
            public const string IndPriorcliart = "MG17_INDPRIORCLIART";
            
            public const string IndStdistenas = "MG17_INDSTDISTENAS";
            
            public const string IndTipoage = "MG17_INDTIPOAGE";
            
            public const string IndTipoliq = "MG17_INDTIPOLIQ";
            
            public const string IndTipolisfix = "MG17_INDTIPOLISFIX";
            
            public const string Matrenasarco = "MG17_MATRENASARCO";
            
            public const string Mg17AgenteMG = "MG17_AGENTE";
            
            public const string Mg17Guid = "MG17_GUID";
            
            public const string Numlisfix = "MG17_NUMLISFIX";
            
            public const string Numsoci = "MG17_NUMSOCI";
            
            public const string Perprov = "MG17_PERPROV";
            
            public const string Regimeprov = "MG17_REGIMEPROV";
            
            public const string Rigacolprov = "MG17_RIGACOLPROV";
            
            public const string TipoagenteMg1p = "MG17_TIPOAGENTE_MG1P";
            
            public const string TipocfCg44 = "MG17_TIPOCF_CG44";
            
            public const string Tipomand = "MG17_TIPOMAND";
            
            public const string Tiporappor = "MG17_TIPORAPPOR";
            
            public const string Tiposoc = "MG17_TIPOSOC";
        }
        
        /// <summary>
        /// Holds property and relation names as strings. They match the literals passed to
        /// OnPropertyChanging, OnPropertyChanged and LoadExternal, so renaming a property means
        /// updating these together.
        /// </summary>
        public static class Informations {
            
            public const string EntityName = "AgenteMG";
            
            public const string EntitySetName = "AgenteMGSet";
            
            public const string AgerifMg17 = "AgerifMg17";
            
            public const string AnagenCg16 = "AnagenCg16";
            
            public const string CapoareaMg17 = "CapoareaMg17";
            
            public const string CapozonaMg17 = "CapozonaMg17";
            
            public const string CliforCg44 = "CliforCg44";
            
            public const string CodProvscPa10 = "CodProvscPa10";
            
            public const string CodTabprov = "CodTabprov";
            
            public const string Datacanc = "Datacanc";
            
            public const string Datafineman = "Datafineman";
            
            public const string Datainman = "Datainman";
            
            public const string Datainrapp = "Datainrapp";
            
            public const string Dataiscr = "Dataiscr";
            
            public const string DittaCg18 = "DittaCg18";
            
            public const string FlgAdegdelta = "FlgAdegdelta";
            
            public const string FlgAdeguamscmag = "FlgAdeguamscmag";
            
            public const string FlgRegimeart = "FlgRegimeart";
            
            public const string FlgRegimecl = "FlgRegimecl";
            
            public const string Id = "Id";
            
            public const string Identifcol = "Identifcol";
            
            public const string Identifriga = "Identifriga";
            
            public const string Identiftab = "Identiftab";
            
            public const string IdLp09 = "IdLp09";
            
            public const string IdmediaCg99 = "IdmediaCg99";
            
            public const string IndBaseimpmag = "IndBaseimpmag";
            
            public const string IndBaseimpsc = "IndBaseimpsc";
            
            public const string IndCalcscmag = "IndCalcscmag";
            
            public const string IndPrefstdoc = "IndPrefstdoc";
            
            public const string IndPriorcliart = "IndPriorcliart";
            
            public const string IndStdistenas = "IndStdistenas";
            
            public const string IndTipoage = "IndTipoage";
            
            public const string IndTipoliq = "IndTipoliq";
            
            public const string IndTipolisfix = "IndTipolisfix";
            
            public const string Matrenasarco = "Matrenasarco";
            
            public const string Mg17AgenteMG = "Mg17AgenteMG";
            
            public const string Mg17Guid = "Mg17Guid";
            
            public const string Numlisfix = "Numlisfix";
            
            public const string Numsoci = "Numsoci";
            
            public const string Perprov = "Perprov";
            
            public const string Regimeprov = "Regimeprov";
            
            public const string Rigacolprov = "Rigacolprov";
            
            public const string TipoagenteMg1p = "TipoagenteMg1p";
            
            public const string TipocfCg44 = "TipocfCg44";
            
            public const string Tipomand = "Tipomand";
            
            public const string Tiporappor = "Tiporappor";
            
            public const string Tiposoc = "Tiposoc";
            
            public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
            
            public const string AgenteMGRiferimento = "AgenteMGRiferimento";
            
            public const string CapoArea = "CapoArea";
            
            public const string CapoZonaMG = "CapoZonaMG";
            
            public const string AnagraficaGeneraleCO = "AnagraficaGeneraleCO";
            
            public const string Fornitore = "Fornitore";
            
            public const string PrioritaListini = "PrioritaListini";
            
            public const string TipoAgenteMG = "TipoAgenteMG";
            
            /// <summary>
            /// Named deserialization levels. The one defined here lists the AnagraficaGeneraleCO
            /// and TipoAgenteMG relations inside braces, using the same names as the relation
            /// constants above.
            /// </summary>
            public static class DeserializationLeveles {
                
                public const string DL_AgenteMG_AnaGen = "{AnagraficaGeneraleCO, TipoAgenteMG}";
            }
        }
    }
}
