/*
 * Models one record of the MG22_CLIFORDEST table as a change-notifying entity whose setters raise
 * the base entity's changing/changed notifications only when object.Equals reports a real
 * difference. Three key parts (CliforCg44, DittaCg18, TipocfCg44) are read live from the
 * CliForClassificazioniMG Parent while one is attached and from local fields otherwise. The nested
 * DestinatarioMGKey mirrors those three parts plus CodDestin to and from its owning entity.
 * Setting the PubblicazioneAttualeCO, Anagrafica or StatoEsteroCO relations copies an identifier
 * from the related entity into a local field. Equality, hashing and the == operators rest on the
 * four key parts.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
    
    
    /// <summary>
    /// L&#39;entità DestinatarioMG rappresenta l&#39;entità base per l&#39;utilizzo dei metodi del modello dati fornito via WCF
    /// 
    ///Entità: Destinatari fiscali
    ///
    ///Descrizione:Anagrafica Cliermi
    ///</summary>
    [System.ComponentModel.DataAnnotations.MetadataTypeAttribute(typeof(DestinatarioMG_Validations))]
    [System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    public class DestinatarioMG : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<DestinatarioMG.DestinatarioMGKey>, SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale {
        
        #region Constructors
        
        /// <summary>
        /// Gives each new instance its own random Mg22Guid. The assignment goes through the
        /// Mg22Guid setter, so change notifications already fire during construction. Attaching a
        /// PubblicazioneAttualeCO later overwrites this value with the related entity's Guid.
        /// </summary>
        private void PartialConstructor()  {
            Mg22Guid = System.Guid.NewGuid();

        }

        /// <summary>
        /// Supplies the value returned by IWithPubblicazioneAttuale.EntityCode. That getter starts
        /// from 0 and this method overwrites it, so with this body callers always get 11.
        /// </summary>
        private void PreGet_EntityCode(ref int entityCode)  {
            entityCode = 11;

        }

        /// <summary>
        /// Registers DestinatarioMG_Validations as the associated metadata type through
        /// TypeDescriptor. Attribute lookups that go through TypeDescriptor then also see the
        /// attributes declared on that class. As a static constructor it runs once, before the type
        /// is first used.
        /// </summary>
        static DestinatarioMG() {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(DestinatarioMG), typeof(DestinatarioMG_Validations)), typeof(DestinatarioMG));
        }
        
        /// <summary>
        /// Only runs PartialConstructor. The key parts stay at their defaults, 0 for the three
        /// decimals and null for CodDestin, until they are set or copied from a Parent.
        /// </summary>
        public DestinatarioMG() {
            PartialConstructor();
        }
        #endregion
        
        #region Properties
        
        /// <summary>
        /// Backing field for AliqridCg28. As in every plain property here, the setter writes it
        /// only on a real change. The literal passed to OnPropertyChanging/OnPropertyChanged is the
        /// property name and matches the constant in Informations, so a rename has to change both.
        /// </summary>
        private string _aliqridCg28;
        /// <summary>
        /// AliqridCg28 (Alfanumerico) - Aliquota Riduzione
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(4)]
        public string AliqridCg28 {
            get {
                return _aliqridCg28;
            }
            set {
                // For strings, object.Equals is ordinal and case-sensitive. Changing "ab" to "AB"
                // therefore writes and notifies, assigning the same text again does nothing, and
                // null to null counts as no change.
                if ((object.Equals(value, _aliqridCg28) == false)) {
                    // Changing is raised before the field is written, so handlers still see the
                    // old value. Changed follows the write, when the new value can be read.
                    OnPropertyChanging("AliqridCg28");
                    _aliqridCg28 = value;
                    OnPropertyChanged("AliqridCg28");
                }
            }
        }
        
        /// <summary>
        /// MaxTextLength(3) is only declared as an attribute. The setter itself stores a string of
        /// any length without trimming or truncating it.
        /// </summary>
        private string _areaMGMg08;
        /// <summary>
        /// AreaMGMg08 (Alfanumerico) - Area
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string AreaMGMg08 {
            get {
                return _areaMGMg08;
            }
            set {
                if ((object.Equals(value, _areaMGMg08) == false)) {
                    OnPropertyChanging("AreaMGMg08");
                    _areaMGMg08 = value;
                    OnPropertyChanged("AreaMGMg08");
                }
            }
        }
        
        private string _categ;
        /// <summary>
        /// Categ (Alfanumerico) - Categ
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string Categ {
            get {
                return _categ;
            }
            set {
                if ((object.Equals(value, _categ) == false)) {
                    OnPropertyChanging("Categ");
                    _categ = value;
                    OnPropertyChanged("Categ");
                }
            }
        }
        
        /// <summary>
        /// Local copy of the CliforCg44 key part. The getter uses it only while no Parent is
        /// attached; with a Parent it is ignored.
        /// </summary>
        private decimal _cliforCg44;
        /// <summary>
        /// CliforCg44 (Numerico) - Cliente/fornitore
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(8, 0)]
        internal decimal CliforCg44 {
            get {
                // With a Parent attached, the value is fetched from it on every read. A change on
                // the parent therefore shows up here without any notification from this entity.
                // The boxed result must be a decimal, or the unboxing cast throws.
                if ((this.Parent != null)) {
                    decimal tempValue = ((decimal)(Parent.GetPropertyValue("CliforCg44")));
                    return ((decimal)(Parent.GetPropertyValue("CliforCg44")));
                }
                else {
                    // Detached case. After a detach this field still holds the value the Parent
                    // setter last copied, so the key part survives the detach.
                    return _cliforCg44;
                }
            }
            private set {
                // Notifies and updates the key only when the value really changes and no Parent is
                // attached. In every other case the value goes silently into the field, which the
                // Parent setter relies on to take its snapshot without events.
                if (((object.Equals(value, _cliforCg44) == false) 
                            && (Parent == null))) {
                    OnPropertyChanging("CliforCg44");
                    // The field is written before the key on purpose. If CurrentKey is owned by
                    // this entity, the key setter calls back into this property, and the nested
                    // call sees an equal value and takes the else branch. If these two lines were
                    // swapped, the nested call would still see a difference and raise its own
                    // notification pair inside the outer one.
                    _cliforCg44 = value;
                    this.CurrentKey.CliforCg44 = value;
                    OnPropertyChanged("CliforCg44");
                }
                else {
                    // Reached when the value is unchanged or a Parent is attached. It stores the
                    // value with no events and no key write, and while a Parent is attached the
                    // getter keeps returning the parent's value anyway.
                    _cliforCg44 = value;
                }
            }
        }
        
        /// <summary>
        /// Nullable decimal, where null means not set. Two nulls compare equal, so clearing an
        /// already empty value raises nothing.
        /// </summary>
        private System.Nullable<decimal> _codAbiBackup;
        /// <summary>
        /// CodAbiBackup (Numerico) - Cod ABI Backup
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
        public System.Nullable<decimal> CodAbiBackup {
            get {
                return _codAbiBackup;
            }
            set {
                // Boxed decimals compare by numeric value. Replacing 12 with 12.0 is therefore no
                // change: nothing is written and the stored scale stays as it was.
                if ((object.Equals(value, _codAbiBackup) == false)) {
                    OnPropertyChanging("CodAbiBackup");
                    _codAbiBackup = value;
                    OnPropertyChanged("CodAbiBackup");
                }
            }
        }
        
        /// <summary>
        /// CodAbiCg12 and CodAbiBackup are independent fields. No setter in this class copies one
        /// into the other, and the CAB pair below follows the same rule.
        /// </summary>
        private System.Nullable<decimal> _codAbiCg12;
        /// <summary>
        /// CodAbiCg12 (Numerico) - Cod ABI
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
        public System.Nullable<decimal> CodAbiCg12 {
            get {
                return _codAbiCg12;
            }
            set {
                if ((object.Equals(value, _codAbiCg12) == false)) {
                    OnPropertyChanging("CodAbiCg12");
                    _codAbiCg12 = value;
                    OnPropertyChanged("CodAbiCg12");
                }
            }
        }
        
        private string _codAlf;
        /// <summary>
        /// CodAlf (Alfanumerico) - Codice alfanumerico
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(14)]
        public string CodAlf {
            get {
                return _codAlf;
            }
            set {
                if ((object.Equals(value, _codAlf) == false)) {
                    OnPropertyChanging("CodAlf");
                    _codAlf = value;
                    OnPropertyChanged("CodAlf");
                }
            }
        }
        
        private System.Nullable<decimal> _codCabBackup;
        /// <summary>
        /// CodCabBackup (Numerico) - Cod CAB Backup
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
        public System.Nullable<decimal> CodCabBackup {
            get {
                return _codCabBackup;
            }
            set {
                if ((object.Equals(value, _codCabBackup) == false)) {
                    OnPropertyChanging("CodCabBackup");
                    _codCabBackup = value;
                    OnPropertyChanged("CodCabBackup");
                }
            }
        }
        
        private System.Nullable<decimal> _codCabCg13;
        /// <summary>
        /// CodCabCg13 (Numerico) - Cod CAB
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
        public System.Nullable<decimal> CodCabCg13 {
            get {
                return _codCabCg13;
            }
            set {
                if ((object.Equals(value, _codCabCg13) == false)) {
                    OnPropertyChanging("CodCabCg13");
                    _codCabCg13 = value;
                    OnPropertyChanged("CodCabCg13");
                }
            }
        }
        
        /// <summary>
        /// CodDestin is the only key part with a public setter and the only one not routed through
        /// Parent. Its setter does not write CurrentKey. A key whose EntityOwner is this entity
        /// reads CodDestin straight from here, so it stays in step without that write.
        /// </summary>
        private string _codDestin;
        /// <summary>
        /// CodDestin (Alfanumerico) - Cod Destin
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(4)]
        public string CodDestin {
            get {
                return _codDestin;
            }
            set {
                if ((object.Equals(value, _codDestin) == false)) {
                    OnPropertyChanging("CodDestin");
                    _codDestin = value;
                    OnPropertyChanged("CodDestin");
                }
            }
        }
        
        /// <summary>
        /// In this class only the Anagrafica setter writes this value, copying the related entity's
        /// Codice. The private setter keeps other callers from setting it out of step with the
        /// relation.
        /// </summary>
        private System.Nullable<int> _codiceCg16;
        /// <summary>
        /// CodiceCg16 (Numerico) - Codice
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
        internal System.Nullable<int> CodiceCg16 {
            get {
                return _codiceCg16;
            }
            private set {
                if ((object.Equals(value, _codiceCg16) == false)) {
                    OnPropertyChanging("CodiceCg16");
                    _codiceCg16 = value;
                    OnPropertyChanged("CodiceCg16");
                }
            }
        }
        
        private string _codLinguaMg52;
        /// <summary>
        /// CodLinguaMg52 (Alfanumerico) - Codice lingua
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(4)]
        public string CodLinguaMg52 {
            get {
                return _codLinguaMg52;
            }
            set {
                if ((object.Equals(value, _codLinguaMg52) == false)) {
                    OnPropertyChanging("CodLinguaMg52");
                    _codLinguaMg52 = value;
                    OnPropertyChanged("CodLinguaMg52");
                }
            }
        }
        
        /// <summary>
        /// DateTime equality compares ticks only. Assigning the same instant with a different
        /// DateTimeKind is treated as no change, and the stored Kind is kept.
        /// </summary>
        private System.Nullable<System.DateTime> _datavaliva;
        /// <summary>
        /// Datavaliva (Data) - Datavaliva
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public System.Nullable<System.DateTime> Datavaliva {
            get {
                return _datavaliva;
            }
            set {
                if ((object.Equals(value, _datavaliva) == false)) {
                    OnPropertyChanging("Datavaliva");
                    _datavaliva = value;
                    OnPropertyChanged("Datavaliva");
                }
            }
        }
        
        /// <summary>
        /// Destcap holds a numeric postal code and Destcapchar a textual one. Neither setter
        /// updates the other, so callers must keep them consistent if both are used.
        /// </summary>
        private System.Nullable<decimal> _destcap;
        /// <summary>
        /// Destcap (Numerico) - Cap Destinatario
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
        public System.Nullable<decimal> Destcap {
            get {
                return _destcap;
            }
            set {
                if ((object.Equals(value, _destcap) == false)) {
                    OnPropertyChanging("Destcap");
                    _destcap = value;
                    OnPropertyChanged("Destcap");
                }
            }
        }
        
        private string _destcapchar;
        /// <summary>
        /// Destcapchar (Alfanumerico) - Destcapchar
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(8)]
        public string Destcapchar {
            get {
                return _destcapchar;
            }
            set {
                if ((object.Equals(value, _destcapchar) == false)) {
                    OnPropertyChanging("Destcapchar");
                    _destcapchar = value;
                    OnPropertyChanged("Destcapchar");
                }
            }
        }
        
        private string _destcell;
        /// <summary>
        /// Destcell (Alfanumerico) - Cellulare del cliente/fornitore
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
        public string Destcell {
            get {
                return _destcell;
            }
            set {
                if ((object.Equals(value, _destcell) == false)) {
                    OnPropertyChanging("Destcell");
                    _destcell = value;
                    OnPropertyChanged("Destcell");
                }
            }
        }
        
        private string _destcitta;
        /// <summary>
        /// Destcitta (Alfanumerico) - Città Destinatario
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
        public string Destcitta {
            get {
                return _destcitta;
            }
            set {
                if ((object.Equals(value, _destcitta) == false)) {
                    OnPropertyChanging("Destcitta");
                    _destcitta = value;
                    OnPropertyChanged("Destcitta");
                }
            }
        }
        
        private string _destcomanaCg01;
        /// <summary>
        /// DestcomanaCg01 (Alfanumerico) - Destcomana cg01
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(4)]
        public string DestcomanaCg01 {
            get {
                return _destcomanaCg01;
            }
            set {
                if ((object.Equals(value, _destcomanaCg01) == false)) {
                    OnPropertyChanging("DestcomanaCg01");
                    _destcomanaCg01 = value;
                    OnPropertyChanged("DestcomanaCg01");
                }
            }
        }
        
        /// <summary>
        /// null and an empty string differ under object.Equals. Switching between them therefore
        /// writes and notifies, even though both may read as empty.
        /// </summary>
        private string _destemail;
        /// <summary>
        /// Destemail (Alfanumerico) - Destemail
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(128)]
        public string Destemail {
            get {
                return _destemail;
            }
            set {
                if ((object.Equals(value, _destemail) == false)) {
                    OnPropertyChanging("Destemail");
                    _destemail = value;
                    OnPropertyChanged("Destemail");
                }
            }
        }
        
        private string _destfax;
        /// <summary>
        /// Destfax (Alfanumerico) - Destfax
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
        public string Destfax {
            get {
                return _destfax;
            }
            set {
                if ((object.Equals(value, _destfax) == false)) {
                    OnPropertyChanging("Destfax");
                    _destfax = value;
                    OnPropertyChanged("Destfax");
                }
            }
        }
        
        private string _destind;
        /// <summary>
        /// Destind (Alfanumerico) - Indirizzo destinatario
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
        public string Destind {
            get {
                return _destind;
            }
            set {
                if ((object.Equals(value, _destind) == false)) {
                    OnPropertyChanging("Destind");
                    _destind = value;
                    OnPropertyChanged("Destind");
                }
            }
        }
        
        private string _destindex;
        /// <summary>
        /// Destindex (Alfanumerico) - Destindex
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
        public string Destindex {
            get {
                return _destindex;
            }
            set {
                if ((object.Equals(value, _destindex) == false)) {
                    OnPropertyChanging("Destindex");
                    _destindex = value;
                    OnPropertyChanged("Destindex");
                }
            }
        }
        
        /// <summary>
        /// At 512 this is the largest text limit in the entity. As with the others, the limit is
        /// only an attribute and the setter stores what it receives.
        /// </summary>
        private string _destnote;
        /// <summary>
        /// Destnote (Alfanumerico) - Destnote
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(512)]
        public string Destnote {
            get {
                return _destnote;
            }
            set {
                if ((object.Equals(value, _destnote) == false)) {
                    OnPropertyChanging("Destnote");
                    _destnote = value;
                    OnPropertyChanged("Destnote");
                }
            }
        }
        
        private string _destpec;
        /// <summary>
        /// Destpec (Alfanumerico) - Destpec
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(128)]
        public string Destpec {
            get {
                return _destpec;
            }
            set {
                if ((object.Equals(value, _destpec) == false)) {
                    OnPropertyChanging("Destpec");
                    _destpec = value;
                    OnPropertyChanged("Destpec");
                }
            }
        }
        
        /// <summary>
        /// MaxTextLength(2) is the smallest text limit here. It is again enforced only by whatever
        /// validation reads the attribute, not by the setter.
        /// </summary>
        private string _destprov;
        /// <summary>
        /// Destprov (Alfanumerico) - Provincia destinatario
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(2)]
        public string Destprov {
            get {
                return _destprov;
            }
            set {
                if ((object.Equals(value, _destprov) == false)) {
                    OnPropertyChanging("Destprov");
                    _destprov = value;
                    OnPropertyChanged("Destprov");
                }
            }
        }
        
        private string _destragsoc;
        /// <summary>
        /// Destragsoc (Alfanumerico) - Denominazione destinatario
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
        public string Destragsoc {
            get {
                return _destragsoc;
            }
            set {
                if ((object.Equals(value, _destragsoc) == false)) {
                    OnPropertyChanging("Destragsoc");
                    _destragsoc = value;
                    OnPropertyChanged("Destragsoc");
                }
            }
        }
        
        private string _destragsocex;
        /// <summary>
        /// Destragsocex (Alfanumerico) - DestragsocEx
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
        public string Destragsocex {
            get {
                return _destragsocex;
            }
            set {
                if ((object.Equals(value, _destragsocex) == false)) {
                    OnPropertyChanging("Destragsocex");
                    _destragsocex = value;
                    OnPropertyChanged("Destragsocex");
                }
            }
        }
        
        private string _desttel;
        /// <summary>
        /// Desttel (Alfanumerico) - Desttel
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
        public string Desttel {
            get {
                return _desttel;
            }
            set {
                if ((object.Equals(value, _desttel) == false)) {
                    OnPropertyChanging("Desttel");
                    _desttel = value;
                    OnPropertyChanged("Desttel");
                }
            }
        }
        
        /// <summary>
        /// Local copy of the DittaCg18 key part. It follows the same Parent-driven read and
        /// silent-write rules as CliforCg44.
        /// </summary>
        private decimal _dittaCg18;
        /// <summary>
        /// DittaCg18 (Numerico) - Codice ditta
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
        internal decimal DittaCg18 {
            get {
                // Read live from the Parent when one is attached. The unboxing cast requires the
                // parent to return a boxed decimal.
                if ((this.Parent != null)) {
                    decimal tempValue = ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                    return ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                }
                else {
                    return _dittaCg18;
                }
            }
            private set {
                if (((object.Equals(value, _dittaCg18) == false) 
                            && (Parent == null))) {
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    this.CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
                else {
                    _dittaCg18 = value;
                }
            }
        }
        
        /// <summary>
        /// byte has no empty state, so a new instance starts at 0 rather than null.
        /// </summary>
        private byte _flgAppiva;
        /// <summary>
        /// FlgAppiva (Numerico) - Appiva
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        [System.Runtime.Serialization.DataMember()]
        public byte FlgAppiva {
            get {
                return _flgAppiva;
            }
            set {
                if ((object.Equals(value, _flgAppiva) == false)) {
                    OnPropertyChanging("FlgAppiva");
                    _flgAppiva = value;
                    OnPropertyChanged("FlgAppiva");
                }
            }
        }
        
        /// <summary>
        /// The setter accepts any byte from 0 to 255. Nothing in this class restricts the value to
        /// 0 or 1.
        /// </summary>
        private byte _flgApptaxdata;
        /// <summary>
        /// FlgApptaxdata (Numerico) - Apptaxdata
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        [System.Runtime.Serialization.DataMember()]
        public byte FlgApptaxdata {
            get {
                return _flgApptaxdata;
            }
            set {
                if ((object.Equals(value, _flgApptaxdata) == false)) {
                    OnPropertyChanging("FlgApptaxdata");
                    _flgApptaxdata = value;
                    OnPropertyChanged("FlgApptaxdata");
                }
            }
        }
        
        /// <summary>
        /// Unlike the byte flags nearby, this one is a decimal. Equality is numeric, so 1 and 1.0
        /// count as the same value.
        /// </summary>
        private decimal _flgStetic;
        /// <summary>
        /// FlgStetic (Numerico) - Versione tassario subappaltatori
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(1, 0)]
        public decimal FlgStetic {
            get {
                return _flgStetic;
            }
            set {
                if ((object.Equals(value, _flgStetic) == false)) {
                    OnPropertyChanging("FlgStetic");
                    _flgStetic = value;
                    OnPropertyChanged("FlgStetic");
                }
            }
        }
        
        /// <summary>
        /// Another byte flag. It starts at 0 and takes any value from 0 to 255 through the setter.
        /// </summary>
        private byte _flgTaxliable;
        /// <summary>
        /// FlgTaxliable (Numerico) - Flag Taxliable
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        public byte FlgTaxliable {
            get {
                return _flgTaxliable;
            }
            set {
                if ((object.Equals(value, _flgTaxliable) == false)) {
                    OnPropertyChanging("FlgTaxliable");
                    _flgTaxliable = value;
                    OnPropertyChanged("FlgTaxliable");
                }
            }
        }
        
        /// <summary>
        /// A plain nullable int stored as given. Unlike CodiceCg16 and StatoestCg07, no related
        /// object in this class fills it.
        /// </summary>
        private System.Nullable<int> _idagenteMg17;
        /// <summary>
        /// IdagenteMg17 (Numerico) - Id MG17 - agente
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
        public System.Nullable<int> IdagenteMg17 {
            get {
                return _idagenteMg17;
            }
            set {
                if ((object.Equals(value, _idagenteMg17) == false)) {
                    OnPropertyChanging("IdagenteMg17");
                    _idagenteMg17 = value;
                    OnPropertyChanged("IdagenteMg17");
                }
            }
        }
        
        /// <summary>
        /// IdincassoMg35 and IdpagamentoMg35 share a suffix but are separate fields. Nothing here
        /// keeps them in step.
        /// </summary>
        private System.Nullable<int> _idincassoMg35;
        /// <summary>
        /// IdincassoMg35 (Numerico) - IdincassoMg35
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
        public System.Nullable<int> IdincassoMg35 {
            get {
                return _idincassoMg35;
            }
            set {
                if ((object.Equals(value, _idincassoMg35) == false)) {
                    OnPropertyChanging("IdincassoMg35");
                    _idincassoMg35 = value;
                    OnPropertyChanged("IdincassoMg35");
                }
            }
        }
        
        /// <summary>
        /// Nullable decimal id, so null means unset. Numeric equality means 7 and 7.0 count as no
        /// change.
        /// </summary>
        private System.Nullable<decimal> _idmediaCg99;
        /// <summary>
        /// IdmediaCg99 (Numerico) - Id cg99 - Idmedia
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(12, 0)]
        public System.Nullable<decimal> IdmediaCg99 {
            get {
                return _idmediaCg99;
            }
            set {
                if ((object.Equals(value, _idmediaCg99) == false)) {
                    OnPropertyChanging("IdmediaCg99");
                    _idmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
                }
            }
        }
        
        private System.Nullable<int> _idpagamentoMg35;
        /// <summary>
        /// IdpagamentoMg35 (Numerico) - IdpagamentoMg35
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
        public System.Nullable<int> IdpagamentoMg35 {
            get {
                return _idpagamentoMg35;
            }
            set {
                if ((object.Equals(value, _idpagamentoMg35) == false)) {
                    OnPropertyChanging("IdpagamentoMg35");
                    _idpagamentoMg35 = value;
                    OnPropertyChanged("IdpagamentoMg35");
                }
            }
        }
        
        /// <summary>
        /// Non-nullable and Mandatory, so a new entity holds 0 until it is set. The setter puts no
        /// range on the value.
        /// </summary>
        private decimal _indPrefstdoc;
        /// <summary>
        /// IndPrefstdoc (Numerico) - Destin. prib. stampa docum.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        public decimal IndPrefstdoc {
            get {
                return _indPrefstdoc;
            }
            set {
                if ((object.Equals(value, _indPrefstdoc) == false)) {
                    OnPropertyChanging("IndPrefstdoc");
                    _indPrefstdoc = value;
                    OnPropertyChanged("IndPrefstdoc");
                }
            }
        }
        
        private string _irs1099;
        /// <summary>
        /// Irs1099 (Alfanumerico) - Irs1099
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
        public string Irs1099 {
            get {
                return _irs1099;
            }
            set {
                if ((object.Equals(value, _irs1099) == false)) {
                    OnPropertyChanging("Irs1099");
                    _irs1099 = value;
                    OnPropertyChanged("Irs1099");
                }
            }
        }
        
        /// <summary>
        /// MacroareaMg07, Macrocat and Sottocat are independent codes. No setter derives one from
        /// another.
        /// </summary>
        private string _macroareaMg07;
        /// <summary>
        /// MacroareaMg07 (Alfanumerico) - Macro Area
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string MacroareaMg07 {
            get {
                return _macroareaMg07;
            }
            set {
                if ((object.Equals(value, _macroareaMg07) == false)) {
                    OnPropertyChanging("MacroareaMg07");
                    _macroareaMg07 = value;
                    OnPropertyChanged("MacroareaMg07");
                }
            }
        }
        
        private string _macrocat;
        /// <summary>
        /// Macrocat (Alfanumerico) - Macro categoria
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string Macrocat {
            get {
                return _macrocat;
            }
            set {
                if ((object.Equals(value, _macrocat) == false)) {
                    OnPropertyChanging("Macrocat");
                    _macrocat = value;
                    OnPropertyChanged("Macrocat");
                }
            }
        }
        
        /// <summary>
        /// Exposed to the publication contract through IWithPubblicazioneAttuale.Guid.
        /// PartialConstructor writes it, and each attach of a non-null PubblicazioneAttualeCO
        /// overwrites it. Clearing that relation leaves the last copied Guid in place.
        /// </summary>
        private System.Guid _mg22Guid;
        /// <summary>
        /// Mg22Guid (Identificativo) - Identificativo
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        public System.Guid Mg22Guid {
            get {
                return _mg22Guid;
            }
            set {
                if ((object.Equals(value, _mg22Guid) == false)) {
                    OnPropertyChanging("Mg22Guid");
                    _mg22Guid = value;
                    OnPropertyChanged("Mg22Guid");
                }
            }
        }
        
        /// <summary>
        /// The three Raggrcf slots are separate fields with the same limit. Nothing orders them or
        /// moves values between them.
        /// </summary>
        private string _raggrcf1;
        /// <summary>
        /// Raggrcf1 (Alfanumerico) - Cod. 1 raggruppatore cliente/fornitore
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string Raggrcf1 {
            get {
                return _raggrcf1;
            }
            set {
                if ((object.Equals(value, _raggrcf1) == false)) {
                    OnPropertyChanging("Raggrcf1");
                    _raggrcf1 = value;
                    OnPropertyChanged("Raggrcf1");
                }
            }
        }
        
        private string _raggrcf2;
        /// <summary>
        /// Raggrcf2 (Alfanumerico) - Cod. 2 raggruppatore cliente/fornitore
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string Raggrcf2 {
            get {
                return _raggrcf2;
            }
            set {
                if ((object.Equals(value, _raggrcf2) == false)) {
                    OnPropertyChanging("Raggrcf2");
                    _raggrcf2 = value;
                    OnPropertyChanged("Raggrcf2");
                }
            }
        }
        
        private string _raggrcf3;
        /// <summary>
        /// Raggrcf3 (Alfanumerico) - Cod. 3 raggruppatore cliente/fornitore
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string Raggrcf3 {
            get {
                return _raggrcf3;
            }
            set {
                if ((object.Equals(value, _raggrcf3) == false)) {
                    OnPropertyChanging("Raggrcf3");
                    _raggrcf3 = value;
                    OnPropertyChanged("Raggrcf3");
                }
            }
        }
        
        private string _sottocat;
        /// <summary>
        /// Sottocat (Alfanumerico) - Sottocategoria
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string Sottocat {
            get {
                return _sottocat;
            }
            set {
                if ((object.Equals(value, _sottocat) == false)) {
                    OnPropertyChanging("Sottocat");
                    _sottocat = value;
                    OnPropertyChanged("Sottocat");
                }
            }
        }
        
        /// <summary>
        /// In this class only the StatoEsteroCO setter writes this value, copying the related
        /// entity's Codice as a decimal, and clearing that relation resets it to null.
        /// </summary>
        private System.Nullable<decimal> _statoestCg07;
        /// <summary>
        /// StatoestCg07 (Numerico) - Stato
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(4, 0)]
        internal System.Nullable<decimal> StatoestCg07 {
            get {
                return _statoestCg07;
            }
            private set {
                if ((object.Equals(value, _statoestCg07) == false)) {
                    OnPropertyChanging("StatoestCg07");
                    _statoestCg07 = value;
                    OnPropertyChanged("StatoestCg07");
                }
            }
        }
        
        private string _taxareaNv01;
        /// <summary>
        /// TaxareaNv01 (Alfanumerico) - Taxarea
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
        public string TaxareaNv01 {
            get {
                return _taxareaNv01;
            }
            set {
                if ((object.Equals(value, _taxareaNv01) == false)) {
                    OnPropertyChanging("TaxareaNv01");
                    _taxareaNv01 = value;
                    OnPropertyChanged("TaxareaNv01");
                }
            }
        }
        
        private string _taxexemptionno;
        /// <summary>
        /// Taxexemptionno (Alfanumerico) - Taxexemptionno
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(60)]
        public string Taxexemptionno {
            get {
                return _taxexemptionno;
            }
            set {
                if ((object.Equals(value, _taxexemptionno) == false)) {
                    OnPropertyChanging("Taxexemptionno");
                    _taxexemptionno = value;
                    OnPropertyChanged("Taxexemptionno");
                }
            }
        }
        
        /// <summary>
        /// Local copy of the TipocfCg44 key part. It follows the same Parent-driven rules as
        /// CliforCg44 and DittaCg18.
        /// </summary>
        private decimal _tipocfCg44;
        /// <summary>
        /// TipocfCg44 (Numerico) - Cliente/Fornitore
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(1, 0)]
        internal decimal TipocfCg44 {
            get {
                // Read live from the Parent when attached. The parent must return a boxed decimal
                // for the cast to succeed.
                if ((this.Parent != null)) {
                    decimal tempValue = ((decimal)(Parent.GetPropertyValue("TipocfCg44")));
                    return ((decimal)(Parent.GetPropertyValue("TipocfCg44")));
                }
                else {
                    return _tipocfCg44;
                }
            }
            private set {
                // Notifies and updates CurrentKey only for a detached real change. Otherwise the
                // value is stored silently, as the Parent setter expects.
                if (((object.Equals(value, _tipocfCg44) == false) 
                            && (Parent == null))) {
                    OnPropertyChanging("TipocfCg44");
                    _tipocfCg44 = value;
                    this.CurrentKey.TipocfCg44 = value;
                    OnPropertyChanged("TipocfCg44");
                }
                else {
                    _tipocfCg44 = value;
                }
            }
        }
        
        private decimal _tipodestxdoc;
        /// <summary>
        /// Tipodestxdoc (Numerico) - Tipo destinazioni
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(1, 0)]
        public decimal Tipodestxdoc {
            get {
                return _tipodestxdoc;
            }
            set {
                if ((object.Equals(value, _tipodestxdoc) == false)) {
                    OnPropertyChanging("Tipodestxdoc");
                    _tipodestxdoc = value;
                    OnPropertyChanged("Tipodestxdoc");
                }
            }
        }
        
        /// <summary>
        /// Vett1Mg14 and Vett2Mg14 are two independent slots. Setting one never clears or shifts
        /// the other.
        /// </summary>
        private string _vett1Mg14;
        /// <summary>
        /// Vett1Mg14 (Alfanumerico) - Vettore 1
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string Vett1Mg14 {
            get {
                return _vett1Mg14;
            }
            set {
                if ((object.Equals(value, _vett1Mg14) == false)) {
                    OnPropertyChanging("Vett1Mg14");
                    _vett1Mg14 = value;
                    OnPropertyChanged("Vett1Mg14");
                }
            }
        }
        
        private string _vett2Mg14;
        /// <summary>
        /// Vett2Mg14 (Alfanumerico) - Vettore 2
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string Vett2Mg14 {
            get {
                return _vett2Mg14;
            }
            set {
                if ((object.Equals(value, _vett2Mg14) == false)) {
                    OnPropertyChanging("Vett2Mg14");
                    _vett2Mg14 = value;
                    OnPropertyChanged("Vett2Mg14");
                }
            }
        }
        
        private string _zonaMg09;
        /// <summary>
        /// ZonaMg09 (Alfanumerico) - Zona
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
        public string ZonaMg09 {
            get {
                return _zonaMg09;
            }
            set {
                if ((object.Equals(value, _zonaMg09) == false)) {
                    OnPropertyChanging("ZonaMg09");
                    _zonaMg09 = value;
                    OnPropertyChanged("ZonaMg09");
                }
            }
        }
        
        /// <summary>
        /// The cast requires the key the base holds to be a DestinatarioMGKey, which is the type
        /// both CreateKey overloads return. Writing the numeric key parts through this object
        /// reaches the entity's private setters.
        /// </summary>
        public DestinatarioMGKey CurrentKey {
            get {
                return ((DestinatarioMGKey)(((SolraDex.AlyCE.DomainModel.IEntityWithKey)(this)).CurrentKey));
            }
        }
        #endregion
        
        #region Internal Relations Set Part
        
        /// <summary>
        /// The currently attached publication entity. It changes only through the internal setter
        /// below, which also keeps Mg22Guid and RemovedPubblicazioneAttualeCO in step.
        /// </summary>
        private SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO _pubblicazioneAttualeCO;

        /// <summary>
        /// RemovedPubblicazioneAttualeCO - Rappresenta l&#39;istanza di PubblicazioneAttualeCO eventualmente rimossa
        /// dalla relazione tramite il metodo "SetNull"
        /// 
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO
        {
	        // Holds only the most recent entity detached by assigning null. Clearing A, then
	        // attaching and clearing B, leaves B here. It is set only on clearing, not when one
	        // entity replaces another, and GetRemovableEntities yields it.
	        get;
            set;
        }
        
        /// <summary>
        /// PubblicazioneAttualeCO
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        [SolraDex.AlyCE.DomainModel.InternalSingleRelation()]
        public SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO PubblicazioneAttualeCO {
            get {
                return _pubblicazioneAttualeCO;
            }
            internal set {
                if ((object.Equals(value, _pubblicazioneAttualeCO) == false)) {
                    // Runs before any notification or write and receives both the relation name
                    // and its removed-slot name. If it throws, nothing on this entity has changed.
                    ValidateInternalRelationCondition<SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);
                    OnPropertyChanging("PubblicazioneAttualeCO");
                    // Clearing stashes the outgoing entity. Attaching instead makes this entity
                    // the new one's ParentEntity. When a non-null entity replaces another, the
                    // previous one is not recorded anywhere.
                    if ((value == null)) {
                        RemovedPubblicazioneAttualeCO = _pubblicazioneAttualeCO;
                    }
                    else {
                        ((SolraDex.AlyCE.DomainModel.IEntity)(value)).ParentEntity = this;
                    }

                    // The field must hold the new entity before the next step, because Mg22Guid is
                    // read back through the PubblicazioneAttualeCO property.
                    _pubblicazioneAttualeCO = value;
                    if ((value != null)) {
                        // The related entity's Guid must be a boxed Guid for this cast. Assigning
                        // Mg22Guid raises that property's own notification pair, nested inside
                        // this relation's pair.
                        Mg22Guid = ((System.Guid)(((SolraDex.AlyCE.DomainModel.BaseEntity)(PubblicazioneAttualeCO)).GetPropertyValue("Guid")));
                    }
                    // Fires after Mg22Guid is updated and before the final Changed notification.
                    // When the relation is cleared, the event args carry null.
                    if ((OnPubblicazioneAttualePropertyChanged != null)) OnPubblicazioneAttualePropertyChanged(this, new SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs(value));
                    OnPropertyChanged("PubblicazioneAttualeCO");
                }
            }
        }
        
        /// <summary>
        /// Raised synchronously inside the PubblicazioneAttualeCO setter on each real change, with
        /// the new value, possibly null, in the args.
        /// </summary>
        public event System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;

        #endregion
        
        #region Parent Relations Part
        
        /// <summary>
        /// Typed view of the base ParentEntity. The as cast returns null when the parent is of any
        /// other type, and the three key getters then fall back to their local fields.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public CliForClassificazioniMG Parent {
            get {
                return (((SolraDex.AlyCE.DomainModel.IEntity)(this)).ParentEntity as CliForClassificazioniMG);
            }
            internal set {
                // ParentEntity is assigned before the copies below because they read the values
                // back through Parent.
                if ((object.Equals(value, ((SolraDex.AlyCE.DomainModel.IEntity)(this)).ParentEntity) == false)) {
                    OnPropertyChanging("Parent");
                    ((SolraDex.AlyCE.DomainModel.IEntity)(this)).ParentEntity = value;
                    if ((value != null)) {
                        // Parent is now non-null, so each private key setter takes its else branch
                        // and stores the value with no notification and no key update. These
                        // snapshots matter after a later detach: attach a parent whose DittaCg18
                        // is 1, set Parent to null, and DittaCg18 still reads 1.
                        CliforCg44 = ((decimal)(Parent.GetPropertyValue("CliforCg44")));
                        DittaCg18 = ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                        TipocfCg44 = ((decimal)(Parent.GetPropertyValue("TipocfCg44")));
                    }
                    OnPropertyChanged("Parent");
                }
            }
        }
        #endregion
        
        #region External Relations Part
        /// <summary>
        /// Backing field of the external Anagrafica relation. Its setter keeps CodiceCg16 in step
        /// with it.
        /// </summary>
        private SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO _anagrafica;

        /// <summary>
        /// Anagrafica
        /// </summary>
        [SolraDex.AlyCE.DomainModel.ExternalRelation()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO Anagrafica {
            get {
                return _anagrafica;
            }
            set {
                if ((object.Equals(value, _anagrafica) == false)) {
                    OnPropertyChanging("Anagrafica");
                    _anagrafica = value;
                    // Codice must come back as a boxed int for this cast. Clearing the relation
                    // resets CodiceCg16 to null, so the copied id always follows the relation.
                    if ((value != null)) {
                        CodiceCg16 = ((int)(((SolraDex.AlyCE.DomainModel.BaseEntity)(Anagrafica)).GetPropertyValue("Codice")));
                    }
                    else {
                        CodiceCg16 = default(System.Nullable<int>);
                    }
                    OnPropertyChanged("Anagrafica");
                }
            }
        }
        
        /// <summary>
        /// Delegates to the base LoadExternal with the relation name as a literal. The literal
        /// equals Informations.Anagrafica, so renaming the property means changing it here too.
        /// </summary>
        public void SetExternal_Anagrafica_FromKey(SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO.AnagraficaGeneraleCOKey externalKey) {
            LoadExternal("Anagrafica", externalKey);
        }
        private SolraDex.Alyante.CO_TabelleModulo.StatoEsteroCO _statoEsteroCO;

        /// <summary>
        /// StatoEsteroCO
        /// </summary>
        [SolraDex.AlyCE.DomainModel.ExternalRelation()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.Alyante.CO_TabelleModulo.StatoEsteroCO StatoEsteroCO {
            get {
                return _statoEsteroCO;
            }
            set {
                if ((object.Equals(value, _statoEsteroCO) == false)) {
                    OnPropertyChanging("StatoEsteroCO");
                    _statoEsteroCO = value;
                    // Codice must come back as a boxed decimal here. Clearing the relation resets
                    // StatoestCg07 to null.
                    if ((value != null)) {
                        StatoestCg07 = ((decimal)(((SolraDex.AlyCE.DomainModel.BaseEntity)(StatoEsteroCO)).GetPropertyValue("Codice")));
                    }
                    else {
                        StatoestCg07 = default(System.Nullable<decimal>);
                    }
                    OnPropertyChanged("StatoEsteroCO");
                }
            }
        }
        
        /// <summary>
        /// Same delegation as for Anagrafica, using the StatoEsteroCO relation name literal.
        /// </summary>
        public void SetExternal_StatoEsteroCO_FromKey(SolraDex.Alyante.CO_TabelleModulo.StatoEsteroCO.StatoEsteroCOKey externalKey) {
            LoadExternal("StatoEsteroCO", externalKey);
        }
        #endregion
        
        #region IWithPubblicazioneAttuale
        /// <summary>
        /// Explicit interface members, reachable only through IWithPubblicazioneAttuale. EntityName
        /// repeats Informations.EntityName as its own literal.
        /// </summary>
        string SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.EntityName
        {
	        get
	        {
		        return "DestinatarioMG";
	        }
        }
        
        SolraDex.AlyCE.Shared.Contracts.DomainModel.IPubblicazioneAttualeContract SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.PubblicazioneAttuale
        {
	        get
	        {
		        // Returns the attached relation, or null when none is attached.
		        return PubblicazioneAttualeCO;
	        }
        }
        
        System.Guid SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.Guid
        {
	        get
	        {
		        // The identity handed to the publication contract. It equals the attached
		        // publication's Guid whenever one has been set.
		        return Mg22Guid;
	        }
        }
        
        int SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.EntityCode {
            get {
                // Starts from 0 and lets PreGet_EntityCode overwrite the value. With the current
                // body the result is 11.
                int entityCode = 0;
                PreGet_EntityCode(ref entityCode);
                return entityCode;
            }
        }
        
        object[] SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.AdditionalParams {
            get {
                // No extra parameters are provided, and callers receive null rather than an empty
                // array.
                return null;
            }
        }
        
        /// <summary>
        /// Builds and default-initialises a publication entity but does not attach it. Mg22Guid and
        /// the parent link are set only once it is assigned to PubblicazioneAttualeCO, whose setter
        /// is internal.
        /// </summary>
        public SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO CreateNewEntityPubblicazioneAttualeCO() {
            SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO entity = new SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO();
            ((SolraDex.AlyCE.DomainModel.IEntity)(entity)).InitializeWithDefaults();
            return entity;
        }
        #endregion
        
        protected override System.Collections.Generic.IEnumerable<SolraDex.AlyCE.DomainModel.IEntity> GetRemovableEntities() {
            // Yields exactly one item, which is null when nothing has been cleared from
            // PubblicazioneAttualeCO.
            yield return RemovedPubblicazioneAttualeCO;

        }
        
        public override bool Equals(object obj) {
            // base.Equals runs first. After it, obj is cast to DestinatarioMG unconditionally, so
            // this relies on the base having rejected objects of other types.
            if ((base.Equals(obj) == false)) return false;
            DestinatarioMG other = ((DestinatarioMG)(obj));
            // Key parts are compared through their getters, so attached entities compare their
            // Parent's values. Two entities under the same parent with CodDestin "A" match on all
            // four parts and go on to the remaining checks.
            if ((object.Equals(CliforCg44, other.CliforCg44) == false)) return false;
            if ((object.Equals(CodDestin, other.CodDestin) == false)) return false;
            if ((object.Equals(DittaCg18, other.DittaCg18) == false)) return false;
            if ((object.Equals(TipocfCg44, other.TipocfCg44) == false)) return false;
            if ((base.CustomEqualityEvaluationForAddedItems(other) == false)) return false;
            // The as cast yields null unless the runtime type implements
            // ICanExtendEntityEquals<DestinatarioMG>. In that case the key parts and the base
            // checks alone decide.
            SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DestinatarioMG> extendableEntity = (this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DestinatarioMG>);
            if ((extendableEntity == null)) return true;
            return extendableEntity.ExtendEquals(other);
        }
        
        public override int GetHashCode() {
            // XOR of the four key hashes, with a null CodDestin contributing 0. Equal parts
            // cancel: with CliforCg44 = 5 and DittaCg18 = 5 their hashes XOR to 0, leaving
            // CodDestin's hash XOR TipocfCg44's. The getters follow Parent, so the hash changes
            // when the entity is attached, detached or re-keyed.
            int extendableEntityHashCode = (CliforCg44.GetHashCode() ^ ((CodDestin != null) 
                            ? CodDestin.GetHashCode() : 0) ^ DittaCg18.GetHashCode() ^ TipocfCg44.GetHashCode());
            SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DestinatarioMG> extendableEntity = (this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DestinatarioMG>);
            // Without the extension interface, the key hash is returned as is. Otherwise the
            // extension's hash is folded in with XOR, matching the extra check in Equals.
            if ((extendableEntity == null)) return extendableEntityHashCode;
            return (extendableEntityHashCode ^ extendableEntity.ExtendGetHashCode());
        }
        
        public static bool operator ==(DestinatarioMG obj, DestinatarioMG other) {
            // The casts to object make this a reference test and avoid recursing into this
            // operator. null equals only null; otherwise Equals decides.
            if ((((object)(obj)) == null)) {
                return ((object)(other) == null);
            }
            return obj.Equals(other);
        }
        
        public static bool operator !=(DestinatarioMG obj, DestinatarioMG other) {
            // Defined as the negation of ==, so the two operators always agree.
            return (obj == other == false);
        }
        
        /// <summary>
        /// Creates a key without passing an entity to the base, so its properties use their own
        /// fields.
        /// </summary>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey() {
            return new DestinatarioMGKey();
        }
        
        /// <summary>
        /// Passes the entity to the BaseKey constructor. The cast throws InvalidCastException if
        /// currentEntity is not a DestinatarioMG.
        /// </summary>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity) {
            return new DestinatarioMGKey(((DestinatarioMG)(currentEntity)));
        }

        /// <summary>
        /// Column names of the table, with one constant for each scalar property, named after that
        /// property. The relations and Parent have no column constant here.
        /// </summary>
        public static class DatabaseInformations 
        {
            
            public const string TableName = "MG22_CLIFORDEST";

            public const string AliqridCg28 = "MG22_ALIQRID_CG28";

            public const string AreaMGMg08 = "MG22_AREA_MG08";

            public const string Categ = "MG22_CATEG";

            public const string CliforCg44 = "MG22_CLIFOR_CG44";

            public const string CodAbiBackup = "MG22_CODABI_BACKUP";

            public const string CodAbiCg12 = "MG22_CODABI_CG12";

            public const string CodAlf = "MG22_CODALF";

            public const string CodCabBackup = "MG22_CODCAB_BACKUP";

            public const string CodCabCg13 = "MG22_CODCAB_CG13";

            public const string CodDestin = "MG22_CODDESTIN";

            public const string CodiceCg16 = "MG22_CODICE_CG16";

            public const string CodLinguaMg52 = "MG22_CODLINGUA_MG52";

            public const string Datavaliva = "MG22_DATAVALIVA";

            public const string Destcap = "MG22_DESTCAP";

            public const string Destcapchar = "MG22_DESTCAPCHAR";

            public const string Destcell = "MG22_DESTCELL";

            public const string Destcitta = "MG22_DESTCITTA";

            public const string DestcomanaCg01 = "MG22_DESTCOMANA_CG01";

            public const string Destemail = "MG22_DESTEMAIL";

            public const string Destfax = "MG22_DESTFAX";

            public const string Destind = "MG22_DESTIND";

            public const string Destindex = "MG22_DESTINDEX";

            public const string Destnote = "MG22_DESTNOTE";

            public const string Destpec = "MG22_DESTPEC";

            public const string Destprov = "MG22_DESTPROV";

            public const string Destragsoc = "MG22_DESTRAGSOC";

            public const string Destragsocex = "MG22_DESTRAGSOCEX";

            public const string Desttel = "MG22_DESTTEL";

            public const string DittaCg18 = "MG22_DITTA_CG18";

            public const string FlgAppiva = "MG22_FLGAPPIVA";

            public const string FlgApptaxdata = "MG22_FLGAPPTAXDATA";

            public const string FlgStetic = "MG22_FLGSTETIC";

            public const string FlgTaxliable = "MG22_FLGTAXLIABLE";

            public const string IdagenteMg17 = "MG22_IDAGENTE_MG17";

            public const string IdincassoMg35 = "MG22_IDINCASSO_MG35";

            public const string IdmediaCg99 = "MG22_IDMEDIA_CG99";

            public const string IdpagamentoMg35 = "MG22_IDPAGAMENTO_MG35";

            public const string IndPrefstdoc = "MG22_INDPREFSTDOC";

            public const string Irs1099 = "MG22_IRS1099";

            public const string MacroareaMg07 = "MG22_MACROAREA_MG07";

            public const string Macrocat = "MG22_MACROCAT";

            public const string Mg22Guid = "MG22_GUID";

            public const string Raggrcf1 = "MG22_RAGGRCF1";

            public const string Raggrcf2 = "MG22_RAGGRCF2";

            public const string Raggrcf3 = "MG22_RAGGRCF3";

            public const string Sottocat = "MG22_SOTTOCAT";

            public const string StatoestCg07 = "MG22_STATOEST_CG07";

            public const string TaxareaNv01 = "MG22_TAXAREA_NV01";

            public const string Taxexemptionno = "MG22_TAXEXEMPTIONNO";

            public const string TipocfCg44 = "MG22_TIPOCF_CG44";

            public const string Tipodestxdoc = "MG22_TIPODESTXDOC";

            public const string Vett1Mg14 = "MG22_VETT1_MG14";

            public const string Vett2Mg14 = "MG22_VETT2_MG14";

            public const string ZonaMg09 = "MG22_ZONA_MG09";
        }
        
        /// <summary>
        /// Property names as strings, including the relations and Parent, matching the literals
        /// used in the setters and in LoadExternal. Values of const are inlined into callers when
        /// they compile, so changing one needs the referencing code rebuilt.
        /// </summary>
        public static class Informations 
        {
            
            /// <summary>
            /// Same text as the explicit IWithPubblicazioneAttuale.EntityName, so the two must
            /// change together.
            /// </summary>
            public const string EntityName = "DestinatarioMG";

            public const string EntitySetName = "DestinatarioMGSet";

            public const string AliqridCg28 = "AliqridCg28";

            public const string AreaMGMg08 = "AreaMGMg08";

            public const string Categ = "Categ";

            public const string CliforCg44 = "CliforCg44";

            public const string CodAbiBackup = "CodAbiBackup";

            public const string CodAbiCg12 = "CodAbiCg12";

            public const string CodAlf = "CodAlf";

            public const string CodCabBackup = "CodCabBackup";

            public const string CodCabCg13 = "CodCabCg13";

            public const string CodDestin = "CodDestin";

            public const string CodiceCg16 = "CodiceCg16";

            public const string CodLinguaMg52 = "CodLinguaMg52";

            public const string Datavaliva = "Datavaliva";

            public const string Destcap = "Destcap";

            public const string Destcapchar = "Destcapchar";

            public const string Destcell = "Destcell";

            public const string Destcitta = "Destcitta";

            public const string DestcomanaCg01 = "DestcomanaCg01";

            public const string Destemail = "Destemail";

            public const string Destfax = "Destfax";

            public const string Destind = "Destind";

            public const string Destindex = "Destindex";

            public const string Destnote = "Destnote";

            public const string Destpec = "Destpec";

            public const string Destprov = "Destprov";

            public const string Destragsoc = "Destragsoc";

            public const string Destragsocex = "Destragsocex";

            public const string Desttel = "Desttel";

            public const string DittaCg18 = "DittaCg18";

            public const string FlgAppiva = "FlgAppiva";

            public const string FlgApptaxdata = "FlgApptaxdata";

            public const string FlgStetic = "FlgStetic";

            public const string FlgTaxliable = "FlgTaxliable";

            public const string IdagenteMg17 = "IdagenteMg17";

            public const string IdincassoMg35 = "IdincassoMg35";

            public const string IdmediaCg99 = "IdmediaCg99";

            public const string IdpagamentoMg35 = "IdpagamentoMg35";

            public const string IndPrefstdoc = "IndPrefstdoc";

            public const string Irs1099 = "Irs1099";

            public const string MacroareaMg07 = "MacroareaMg07";

            public const string Macrocat = "Macrocat";

            public const string Mg22Guid = "Mg22Guid";

            public const string Raggrcf1 = "Raggrcf1";

            public const string Raggrcf2 = "Raggrcf2";

            public const string Raggrcf3 = "Raggrcf3";

            public const string Sottocat = "Sottocat";

            public const string StatoestCg07 = "StatoestCg07";

            public const string TaxareaNv01 = "TaxareaNv01";

            public const string Taxexemptionno = "Taxexemptionno";

            public const string TipocfCg44 = "TipocfCg44";

            public const string Tipodestxdoc = "Tipodestxdoc";

            public const string Vett1Mg14 = "Vett1Mg14";

            public const string Vett2Mg14 = "Vett2Mg14";

            public const string ZonaMg09 = "ZonaMg09";

            public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";

            public const string Parent = "Parent";

            public const string Anagrafica = "Anagrafica";

            public const string StatoEsteroCO = "StatoEsteroCO";
        }
        
        /// <summary>
        /// La classe DestinatarioMGKey rappresenta la chiave associata alla classe DestinatarioMG 
        /// ed è utilizzata dal modello dati per l&#39;identificazione delle istanze
        /// </summary>
        [System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
        public class DestinatarioMGKey : SolraDex.AlyCE.DomainModel.BaseKey {
            
            /// <summary>
            /// Unowned key. The properties below read and write only their own fields.
            /// </summary>
            public DestinatarioMGKey() {
            }
            
            /// <summary>
            /// Passes the entity to BaseKey. When that makes it the EntityOwner, the properties
            /// read from and write to that entity.
            /// </summary>
            public DestinatarioMGKey(DestinatarioMG currentEntity) : 
                    base(currentEntity) {
            }

            /// <summary>
            /// Used only while the key has no owner. It still receives every value set through the
            /// key.
            /// </summary>
            private decimal _cliforCg44;

            /// <summary>
            /// CliforCg44 (Numerico) - Cliente/fornitore
            /// </summary>
            [System.Runtime.Serialization.DataMember()]
            public decimal CliforCg44 {
                get {
                    // An owned key reads the entity's current value, which may itself come from
                    // the entity's Parent.
                    if ((base.EntityOwner != null)) {
                        return ((DestinatarioMG)(base.EntityOwner)).CliforCg44;
                    }
                    else return _cliforCg44;
                }
                set {
                    // The field is always written, then the owner is updated through its private
                    // setter, which is reachable because this class is nested inside
                    // DestinatarioMG. If the owner has a Parent, only the owner's field changes:
                    // with a parent value of 1, setting 2 here still reads back 1.
                    _cliforCg44 = value;
                    // When the owner's setter writes CurrentKey back, this setter runs once more
                    // with the same value. The owner's setter then sees no change and stops.
                    if ((base.EntityOwner != null)) {
                        ((DestinatarioMG)(base.EntityOwner)).CliforCg44 = value;
                    }
                }
            }
            
            private string _codDestin;

            /// <summary>
            /// CodDestin (Alfanumerico) - Cod Destin
            /// </summary>
            [System.Runtime.Serialization.DataMember()]
            public string CodDestin {
                get {
                    if ((base.EntityOwner != null)) {
                        return ((DestinatarioMG)(base.EntityOwner)).CodDestin;
                    }
                    else return _codDestin;
                }
                set {
                    // The owner's public CodDestin setter does not call back into the key, so this
                    // path makes a single round and raises the owner's notifications only on a
                    // real change.
                    _codDestin = value;
                    if ((base.EntityOwner != null)) {
                        ((DestinatarioMG)(base.EntityOwner)).CodDestin = value;
                    }
                }
            }
            
            private decimal _dittaCg18;

            /// <summary>
            /// DittaCg18 (Numerico) - Codice ditta
            /// </summary>
            [System.Runtime.Serialization.DataMember()]
            public decimal DittaCg18 {
                get {
                    if ((base.EntityOwner != null)) {
                        return ((DestinatarioMG)(base.EntityOwner)).DittaCg18;
                    }
                    else return _dittaCg18;
                }
                set {
                    // Same one-round write-back as CliforCg44. While the owner has a Parent, the
                    // owner only stores the value and reads keep returning the parent's DittaCg18.
                    _dittaCg18 = value;
                    if ((base.EntityOwner != null)) {
                        ((DestinatarioMG)(base.EntityOwner)).DittaCg18 = value;
                    }
                }
            }
            
            private decimal _tipocfCg44;

            /// <summary>
            /// TipocfCg44 (Numerico) - Cliente/Fornitore
            /// </summary>
            [System.Runtime.Serialization.DataMember()]
            public decimal TipocfCg44 {
                get {
                    if ((base.EntityOwner != null)) {
                        return ((DestinatarioMG)(base.EntityOwner)).TipocfCg44;
                    }
                    else return _tipocfCg44;
                }
                set {
                    // Same one-round write-back as CliforCg44. An attached owner stores the value
                    // silently and keeps reporting the parent's TipocfCg44.
                    _tipocfCg44 = value;
                    if ((base.EntityOwner != null)) {
                        ((DestinatarioMG)(base.EntityOwner)).TipocfCg44 = value;
                    }
                }
            }
        }
    }
}
