using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;


namespace SolraDex.Alyante.PD_LorreLor { 
    /// <summary>
    /// Serialized as a data contract with reference tracking. An instance reached twice in one
    /// object graph is written once and read back as a single shared object, and cycles through it
    /// do not recurse. The MetadataType attribute points validation metadata at
    /// McWorkingCyclePD_Validations.
    /// </summary>
    [DataContract(IsReference=true), System.ComponentModel.DataAnnotations.MetadataType(typeof(McWorkingCyclePD_Validations))]

    public class McWorkingCyclePD : BaseEntity, IEntityWithTypedKey<McWorkingCyclePD.McWorkingCyclePDKey>
    {
        /// <summary>
        /// Runs once per application domain, before the first instance is built or any static
        /// member is touched, so the provider below is registered before any TypeDescriptor lookup
        /// on this type.
        /// </summary>
        static McWorkingCyclePD()
        {
            // TypeDescriptor does not read MetadataTypeAttribute by itself. This provider makes
            // attributes declared on McWorkingCyclePD_Validations appear in
            // TypeDescriptor.GetAttributes and GetProperties for this type. Without it, only
            // attributes written directly on these properties are seen there.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(McWorkingCyclePD), typeof(McWorkingCyclePD_Validations)), typeof(McWorkingCyclePD));
        }

        /// <summary>
        /// There are no comments for Attrezzo in the schema.
        /// </summary>
        private string _attrezzo;
        /// <summary>
        /// There are no comments for Attrezzo in the schema.
        /// </summary>
        [DataMember()]
        [MaxTextLength(25)]
        public string Attrezzo
        {
            // Stored in column Codice_attrezzo of PLVW_CICLI_INPROD, per
            // DatabaseInformations.Attrezzo. Column names differ from property names, so look them
            // up there rather than deriving them. Those are const strings compiled into every
            // caller, so changing one means rebuilding the callers.
            get
            {
                return _attrezzo;
            }
            set
            {
                // Object.Equals compares strings by ordinal value. A change of case counts as a
                // change, and reassigning an equal string raises no events. Null and the empty
                // string are different values here.
                if (!Object.Equals(value, _attrezzo))
                {
                    // Raised before the field is written so listeners can still read the old
                    // value. The name string is not checked at compile time and must match the
                    // property name and Informations.Attrezzo exactly.
                    OnPropertyChanging("Attrezzo");
                    // The MaxTextLength(25) limit is not applied here; a longer string is stored
                    // and notified like any other.
                    _attrezzo = value;
                    // Raised only after the new value is in place, so handlers that read the
                    // property see it.
                    OnPropertyChanged("Attrezzo");
                }
            }
        }

        /// <summary>
        /// There are no comments for Azienda in the schema.
        /// </summary>
        private decimal _azienda;
        /// <summary>
        /// There are no comments for Azienda in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(5, 0)]
        public decimal Azienda
        {
            // Column Azienda. As a non-nullable decimal it holds 0 on a new instance, so it never
            // reads as absent; Mandatory does not make it start empty.
            get
            {
                return _azienda;
            }
            set
            {
                if (!decimal.Equals(value, _azienda))
                {
                    OnPropertyChanging("Azienda");
                    _azienda = value;
                    OnPropertyChanged("Azienda");
                }
            }
        }

        /// <summary>
        /// There are no comments for Cadenzalavorazione in the schema.
        /// </summary>
        private Nullable<decimal> _cadenzalavorazione;
        /// <summary>
        /// There are no comments for Cadenzalavorazione in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(14, 8)]
        public Nullable<decimal> Cadenzalavorazione
        {
            // Column Cadenza_lavorazione. Null on a new instance.
            get
            {
                return _cadenzalavorazione;
            }
            set
            {
                // Object.Equals boxes both sides. Two nulls are equal, so clearing an already null
                // value raises nothing, while non-null values compare as decimals.
                if (!Object.Equals(value, _cadenzalavorazione))
                {
                    OnPropertyChanging("Cadenzalavorazione");
                    _cadenzalavorazione = value;
                    OnPropertyChanged("Cadenzalavorazione");
                }
            }
        }

        /// <summary>
        /// There are no comments for Cadenzapreparazione in the schema.
        /// </summary>
        private Nullable<decimal> _cadenzapreparazione;
        /// <summary>
        /// There are no comments for Cadenzapreparazione in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(14, 8)]
        public Nullable<decimal> Cadenzapreparazione
        {
            // Column Cadenza_preparazione. Null on a new instance, and unrelated to
            // Cadenzalavorazione in this class.
            get
            {
                return _cadenzapreparazione;
            }
            set
            {
                if (!Object.Equals(value, _cadenzapreparazione))
                {
                    OnPropertyChanging("Cadenzapreparazione");
                    _cadenzapreparazione = value;
                    OnPropertyChanged("Cadenzapreparazione");
                }
            }
        }

        /// <summary>
        /// There are no comments for Centro in the schema.
        /// </summary>
        private string _centro;
        /// <summary>
        /// There are no comments for Centro in the schema.
        /// </summary>
        [DataMember()]
        [MaxTextLength(20)]
        public string Centro
        {
            // Column Codice_centro. Null until assigned.
            get
            {
                return _centro;
            }
            set
            {
                if (!Object.Equals(value, _centro))
                {
                    OnPropertyChanging("Centro");
                    _centro = value;
                    OnPropertyChanged("Centro");
                }
            }
        }

        /// <summary>
        /// There are no comments for Codfase in the schema.
        /// </summary>
        private Nullable<decimal> _codfase;
        /// <summary>
        /// There are no comments for Codfase in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5, 0)]
        public Nullable<decimal> Codfase
        {
            // Column Codice_fase. This is distinct from Fase, which maps to Sequenza_fase. Both
            // are set independently and nothing here keeps them in step.
            get
            {
                return _codfase;
            }
            set
            {
                if (!Object.Equals(value, _codfase))
                {
                    OnPropertyChanging("Codfase");
                    _codfase = value;
                    OnPropertyChanged("Codfase");
                }
            }
        }

        /// <summary>
        /// There are no comments for DataFinelav in the schema.
        /// </summary>
        private Nullable<DateTime> _dataFinelav;
        /// <summary>
        /// There are no comments for DataFinelav in the schema.
        /// </summary>
        [DataMember()]
        public Nullable<DateTime> DataFinelav
        {
            // Column Data_fine_lavorazione. Null on a new instance.
            get
            {
                return _dataFinelav;
            }
            set
            {
                // DateTime equality compares ticks only. A value that differs just in Kind, Utc
                // against Local with the same ticks, counts as unchanged, and the stored Kind
                // stays as it was.
                if (!Object.Equals(value, _dataFinelav))
                {
                    OnPropertyChanging("DataFinelav");
                    _dataFinelav = value;
                    OnPropertyChanged("DataFinelav");
                }
            }
        }

        /// <summary>
        /// There are no comments for DataInilav in the schema.
        /// </summary>
        private Nullable<DateTime> _dataInilav;
        /// <summary>
        /// There are no comments for DataInilav in the schema.
        /// </summary>
        [DataMember()]
        public Nullable<DateTime> DataInilav
        {
            // Column Data_inizio_lavorazione. No order between this and DataFinelav is enforced
            // here: either may be null, and the start may be later than the end.
            get
            {
                return _dataInilav;
            }
            set
            {
                if (!Object.Equals(value, _dataInilav))
                {
                    OnPropertyChanging("DataInilav");
                    _dataInilav = value;
                    OnPropertyChanged("DataInilav");
                }
            }
        }

        /// <summary>
        /// There are no comments for Descrfase in the schema.
        /// </summary>
        private string _descrfase;
        /// <summary>
        /// There are no comments for Descrfase in the schema.
        /// </summary>
        [DataMember()]
        [MaxTextLength(255)]
        public string Descrfase
        {
            // Column Descrizione_fase. Null until assigned.
            get
            {
                return _descrfase;
            }
            set
            {
                if (!Object.Equals(value, _descrfase))
                {
                    OnPropertyChanging("Descrfase");
                    _descrfase = value;
                    OnPropertyChanged("Descrfase");
                }
            }
        }

        /// <summary>
        /// There are no comments for Documento in the schema.
        /// </summary>
        private string _documento;
        /// <summary>
        /// There are no comments for Documento in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [MaxTextLength(14)]
        public string Documento
        {
            // Column Codice_documento.
            get
            {
                return _documento;
            }
            set
            {
                // Starts null on a new instance even though marked Mandatory, and this setter
                // accepts null and the empty string alike.
                if (!Object.Equals(value, _documento))
                {
                    OnPropertyChanging("Documento");
                    _documento = value;
                    OnPropertyChanged("Documento");
                }
            }
        }

        /// <summary>
        /// There are no comments for Fase in the schema.
        /// </summary>
        private Nullable<decimal> _fase;
        /// <summary>
        /// There are no comments for Fase in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5, 0)]
        public Nullable<decimal> Fase
        {
            // Column Sequenza_fase, not Codice_fase; see Codfase.
            get
            {
                return _fase;
            }
            set
            {
                if (!Object.Equals(value, _fase))
                {
                    OnPropertyChanging("Fase");
                    _fase = value;
                    OnPropertyChanged("Fase");
                }
            }
        }

        /// <summary>
        /// There are no comments for Lavorazione in the schema.
        /// </summary>
        private decimal _lavorazione;
        /// <summary>
        /// There are no comments for Lavorazione in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(2, 0)]
        public decimal Lavorazione
        {
            // Column Tipo_lavorazione. Holds 0 until set, being a non-nullable decimal.
            get
            {
                return _lavorazione;
            }
            set
            {
                if (!decimal.Equals(value, _lavorazione))
                {
                    OnPropertyChanging("Lavorazione");
                    _lavorazione = value;
                    OnPropertyChanged("Lavorazione");
                }
            }
        }

        /// <summary>
        /// There are no comments for Macchina in the schema.
        /// </summary>
        private string _macchina;
        /// <summary>
        /// There are no comments for Macchina in the schema.
        /// </summary>
        [DataMember()]
        [MaxTextLength(20)]
        public string Macchina
        {
            // Column Codice_macchina. Null until assigned.
            get
            {
                return _macchina;
            }
            set
            {
                if (!Object.Equals(value, _macchina))
                {
                    OnPropertyChanging("Macchina");
                    _macchina = value;
                    OnPropertyChanged("Macchina");
                }
            }
        }

        /// <summary>
        /// There are no comments for Numdoc in the schema.
        /// </summary>
        private decimal _numdoc;
        /// <summary>
        /// There are no comments for Numdoc in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(7, 0)]
        public decimal Numdoc
        {
            // Column Numero_documento. Holds 0 until set.
            get
            {
                return _numdoc;
            }
            set
            {
                // The setter itself accepts any decimal, fractions such as 12.5 included.
                if (!decimal.Equals(value, _numdoc))
                {
                    OnPropertyChanging("Numdoc");
                    _numdoc = value;
                    OnPropertyChanged("Numdoc");
                }
            }
        }

        /// <summary>
        /// There are no comments for NumPezzi in the schema.
        /// </summary>
        private Nullable<decimal> _numPezzi;
        /// <summary>
        /// There are no comments for NumPezzi in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(2, 0)]
        public Nullable<decimal> NumPezzi
        {
            // Column Numero_pezzi. Null on a new instance.
            get
            {
                return _numPezzi;
            }
            set
            {
                if (!Object.Equals(value, _numPezzi))
                {
                    OnPropertyChanging("NumPezzi");
                    _numPezzi = value;
                    OnPropertyChanged("NumPezzi");
                }
            }
        }

        /// <summary>
        /// There are no comments for NumReg in the schema.
        /// </summary>
        private string _numReg;
        /// <summary>
        /// There are no comments for NumReg in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [MaxTextLength(12)]
        public string NumReg
        {
            // Column Numero_registrazione. Starts null despite Mandatory.
            get
            {
                return _numReg;
            }
            set
            {
                if (!Object.Equals(value, _numReg))
                {
                    OnPropertyChanging("NumReg");
                    _numReg = value;
                    OnPropertyChanged("NumReg");
                }
            }
        }

        /// <summary>
        /// There are no comments for ProgRiga in the schema.
        /// </summary>
        private decimal _progRiga;
        /// <summary>
        /// There are no comments for ProgRiga in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(6, 0)]
        public decimal ProgRiga
        {
            // Column Progressivo_riga. Holds 0 until set.
            get
            {
                return _progRiga;
            }
            set
            {
                if (!decimal.Equals(value, _progRiga))
                {
                    OnPropertyChanging("ProgRiga");
                    _progRiga = value;
                    OnPropertyChanged("ProgRiga");
                }
            }
        }

        /// <summary>
        /// There are no comments for Qtafase in the schema.
        /// </summary>
        private decimal _qtafase;
        /// <summary>
        /// There are no comments for Qtafase in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(14, 3)]
        public decimal Qtafase
        {
            // Column Qta_fase. Holds 0 until set.
            get
            {
                return _qtafase;
            }
            set
            {
                // decimal.Equals compares value, not scale. With 1.5 stored, assigning 1.50 is no
                // change: the field keeps 1.5 with one decimal place and no events fire.
                if (!decimal.Equals(value, _qtafase))
                {
                    OnPropertyChanging("Qtafase");
                    _qtafase = value;
                    OnPropertyChanged("Qtafase");
                }
            }
        }

        /// <summary>
        /// There are no comments for Qtalavorata in the schema.
        /// </summary>
        private decimal _qtalavorata;
        /// <summary>
        /// There are no comments for Qtalavorata in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(38, 3)]
        public decimal Qtalavorata
        {
            // Column Qta_lavorata. Whatever width the attribute names, a System.Decimal tops out
            // near 7.9 × 10^28, which bounds this value.
            get
            {
                return _qtalavorata;
            }
            set
            {
                if (!decimal.Equals(value, _qtalavorata))
                {
                    OnPropertyChanging("Qtalavorata");
                    _qtalavorata = value;
                    OnPropertyChanged("Qtalavorata");
                }
            }
        }

        /// <summary>
        /// There are no comments for Qtascartata in the schema.
        /// </summary>
        private decimal _qtascartata;
        /// <summary>
        /// There are no comments for Qtascartata in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(38, 3)]
        public decimal Qtascartata
        {
            // Column Qta_scartata. No relation to Qtalavorata or Qtafase is checked here, and
            // negative values are accepted.
            get
            {
                return _qtascartata;
            }
            set
            {
                if (!decimal.Equals(value, _qtascartata))
                {
                    OnPropertyChanging("Qtascartata");
                    _qtascartata = value;
                    OnPropertyChanged("Qtascartata");
                }
            }
        }

        /// <summary>
        /// There are no comments for Reparto in the schema.
        /// </summary>
        private string _reparto;
        /// <summary>
        /// There are no comments for Reparto in the schema.
        /// </summary>
        [DataMember()]
        [MaxTextLength(5)]
        public string Reparto
        {
            // Column Codice_reparto. Null until assigned.
            get
            {
                return _reparto;
            }
            set
            {
                if (!Object.Equals(value, _reparto))
                {
                    OnPropertyChanging("Reparto");
                    _reparto = value;
                    OnPropertyChanged("Reparto");
                }
            }
        }

        /// <summary>
        /// There are no comments for Riferimento in the schema.
        /// </summary>
        private Nullable<decimal> _riferimento;
        /// <summary>
        /// There are no comments for Riferimento in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(14, 3)]
        public Nullable<decimal> Riferimento
        {
            // Column Lotto_riferimento. Null on a new instance.
            get
            {
                return _riferimento;
            }
            set
            {
                if (!Object.Equals(value, _riferimento))
                {
                    OnPropertyChanging("Riferimento");
                    _riferimento = value;
                    OnPropertyChanged("Riferimento");
                }
            }
        }

        /// <summary>
        /// There are no comments for Sezdoc in the schema.
        /// </summary>
        private string _sezdoc;
        /// <summary>
        /// There are no comments for Sezdoc in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [MaxTextLength(2)]
        public string Sezdoc
        {
            // Column Sezionale_documento. Starts null despite Mandatory.
            get
            {
                return _sezdoc;
            }
            set
            {
                if (!Object.Equals(value, _sezdoc))
                {
                    OnPropertyChanging("Sezdoc");
                    _sezdoc = value;
                    OnPropertyChanged("Sezdoc");
                }
            }
        }

        /// <summary>
        /// There are no comments for Sottofase in the schema.
        /// </summary>
        private decimal _sottofase;
        /// <summary>
        /// There are no comments for Sottofase in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(4, 0)]
        public decimal Sottofase
        {
            // Column Progressivo_sottofase. Holds 0 until set.
            get
            {
                return _sottofase;
            }
            set
            {
                if (!decimal.Equals(value, _sottofase))
                {
                    OnPropertyChanging("Sottofase");
                    _sottofase = value;
                    OnPropertyChanged("Sottofase");
                }
            }
        }

        /// <summary>
        /// There are no comments for Stato_fase in the schema.
        /// </summary>
        private decimal _stato_fase;
        /// <summary>
        /// There are no comments for Stato_fase in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(2, 0)]
        public decimal Stato_fase
        {
            // Column Stato_fase. Holds 0 on a new instance, so 0 is what an unset status reads as.
            get
            {
                return _stato_fase;
            }
            set
            {
                if (!decimal.Equals(value, _stato_fase))
                {
                    OnPropertyChanging("Stato_fase");
                    _stato_fase = value;
                    OnPropertyChanged("Stato_fase");
                }
            }
        }

        /// <summary>
        /// There are no comments for Tempoattesa in the schema.
        /// </summary>
        private decimal _tempoattesa;
        /// <summary>
        /// There are no comments for Tempoattesa in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(21, 8)]
        public decimal Tempoattesa
        {
            // Column Tempo_attesa. Holds 0 until set.
            get
            {
                return _tempoattesa;
            }
            set
            {
                if (!decimal.Equals(value, _tempoattesa))
                {
                    OnPropertyChanging("Tempoattesa");
                    _tempoattesa = value;
                    OnPropertyChanged("Tempoattesa");
                }
            }
        }

        /// <summary>
        /// There are no comments for Tempocoda in the schema.
        /// </summary>
        private decimal _tempocoda;
        /// <summary>
        /// There are no comments for Tempocoda in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(21, 8)]
        public decimal Tempocoda
        {
            // Column Tempo_coda. Holds 0 until set.
            get
            {
                return _tempocoda;
            }
            set
            {
                if (!decimal.Equals(value, _tempocoda))
                {
                    OnPropertyChanging("Tempocoda");
                    _tempocoda = value;
                    OnPropertyChanged("Tempocoda");
                }
            }
        }

        /// <summary>
        /// There are no comments for TempoTotlavorazione in the schema.
        /// </summary>
        private decimal _tempoTotlavorazione;
        /// <summary>
        /// There are no comments for TempoTotlavorazione in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(21, 8)]
        public decimal TempoTotlavorazione
        {
            // Column Tempo_totale_lavorazione. A plain stored value: nothing here recomputes it
            // when Cadenzalavorazione or UomoLavorazione change.
            get
            {
                return _tempoTotlavorazione;
            }
            set
            {
                if (!decimal.Equals(value, _tempoTotlavorazione))
                {
                    OnPropertyChanging("TempoTotlavorazione");
                    _tempoTotlavorazione = value;
                    OnPropertyChanged("TempoTotlavorazione");
                }
            }
        }

        /// <summary>
        /// There are no comments for TempoTotpreparazione in the schema.
        /// </summary>
        private decimal _tempoTotpreparazione;
        /// <summary>
        /// There are no comments for TempoTotpreparazione in the schema.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(21, 8)]
        public decimal TempoTotpreparazione
        {
            // Column Tempo_totale_preparazione. Likewise stored, not derived from the preparation
            // fields.
            get
            {
                return _tempoTotpreparazione;
            }
            set
            {
                if (!decimal.Equals(value, _tempoTotpreparazione))
                {
                    OnPropertyChanging("TempoTotpreparazione");
                    _tempoTotpreparazione = value;
                    OnPropertyChanged("TempoTotpreparazione");
                }
            }
        }

        /// <summary>
        /// There are no comments for Terzista in the schema.
        /// </summary>
        private Nullable<decimal> _terzista;
        /// <summary>
        /// There are no comments for Terzista in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(8, 0)]
        public Nullable<decimal> Terzista
        {
            // Column Codice_terzista. Null on a new instance.
            get
            {
                return _terzista;
            }
            set
            {
                if (!Object.Equals(value, _terzista))
                {
                    OnPropertyChanging("Terzista");
                    _terzista = value;
                    OnPropertyChanged("Terzista");
                }
            }
        }

        /// <summary>
        /// There are no comments for UomoLavorazione in the schema.
        /// </summary>
        private Nullable<decimal> _uomoLavorazione;
        /// <summary>
        /// There are no comments for UomoLavorazione in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(21, 8)]
        public Nullable<decimal> UomoLavorazione
        {
            // Column Ore_uomo_lavorazione. Null on a new instance.
            get
            {
                return _uomoLavorazione;
            }
            set
            {
                if (!Object.Equals(value, _uomoLavorazione))
                {
                    OnPropertyChanging("UomoLavorazione");
                    _uomoLavorazione = value;
                    OnPropertyChanged("UomoLavorazione");
                }
            }
        }

        /// <summary>
        /// There are no comments for UomoPreparazione in the schema.
        /// </summary>
        private Nullable<decimal> _uomoPreparazione;
        /// <summary>
        /// There are no comments for UomoPreparazione in the schema.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(21, 8)]
        public Nullable<decimal> UomoPreparazione
        {
            // Column Ore_uomo_preparazione. Null on a new instance.
            get
            {
                return _uomoPreparazione;
            }
            set
            {
                if (!Object.Equals(value, _uomoPreparazione))
                {
                    OnPropertyChanging("UomoPreparazione");
                    _uomoPreparazione = value;
                    OnPropertyChanged("UomoPreparazione");
                }
            }
        }

        /// <summary>
        /// There are no comments for Variante_attrezzo in the schema.
        /// </summary>
        private string _variante_attrezzo;
        /// <summary>
        /// There are no comments for Variante_attrezzo in the schema.
        /// </summary>
        [DataMember()]
        [MaxTextLength(20)]
        public string Variante_attrezzo
        {
            // Column Variante_attrezzo. Set independently of Attrezzo; nothing here clears it when
            // Attrezzo changes.
            get
            {
                return _variante_attrezzo;
            }
            set
            {
                if (!Object.Equals(value, _variante_attrezzo))
                {
                    OnPropertyChanging("Variante_attrezzo");
                    _variante_attrezzo = value;
                    OnPropertyChanged("Variante_attrezzo");
                }
            }
        }
    
        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        public McWorkingCyclePDKey CurrentKey
        {
            // Reads the base key through the explicit IEntityWithKey member and casts it. A null
            // key comes back as null, and a key of another type throws InvalidCastException.
            get { return (McWorkingCyclePDKey)((IEntityWithKey)this).CurrentKey; }
        }
        /// <summary>
        /// Create a new key for McWorkingCyclePD entity.
        /// </summary>
        /// <returns>The new McWorkingCyclePDKey key.</returns>
        public override IEntityKey CreateKey()
        {
          // Returns a key not filled from any entity; this constructor adds nothing beyond the
          // BaseKey defaults.
          return new McWorkingCyclePDKey();
        }
        /// <summary>
        /// Create a new key for McWorkingCyclePD entity, based on information provided in the currentEntity.
        /// </summary>
        /// <returns>The new McWorkingCyclePDKey key.</returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
          // The cast throws InvalidCastException if currentEntity is another entity type. A null
          // currentEntity passes the cast unchanged and reaches the key constructor as null.
          return new McWorkingCyclePDKey(((McWorkingCyclePD)currentEntity));
        }

         ///<summary>
         /// No Metadata Documentation available.
         ///</summary>
        [DataContract(IsReference=true)]
        public class McWorkingCyclePDKey : BaseKey
        {
            /// <summary>
            /// Declares no key members of its own; whatever identifies a row is handled by BaseKey.
            /// </summary>
            public McWorkingCyclePDKey()
            {}
            /// <summary>
            /// Hands the entity to BaseKey, which builds the key from it; this type adds no logic.
            /// </summary>
            public McWorkingCyclePDKey(McWorkingCyclePD currentEntity)
            : base(currentEntity)
            {}
        }
        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string TableName = "PLVW_CICLI_INPROD";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Attrezzo = "Codice_attrezzo";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Azienda = "Azienda";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Cadenzalavorazione = "Cadenza_lavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Cadenzapreparazione = "Cadenza_preparazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Centro = "Codice_centro";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Codfase = "Codice_fase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string DataFinelav = "Data_fine_lavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string DataInilav = "Data_inizio_lavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Descrfase = "Descrizione_fase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Documento = "Codice_documento";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Fase = "Sequenza_fase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Lavorazione = "Tipo_lavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Macchina = "Codice_macchina";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Numdoc = "Numero_documento";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string NumPezzi = "Numero_pezzi";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string NumReg = "Numero_registrazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string ProgRiga = "Progressivo_riga";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Qtafase = "Qta_fase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Qtalavorata = "Qta_lavorata";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Qtascartata = "Qta_scartata";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Reparto = "Codice_reparto";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Riferimento = "Lotto_riferimento";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Sezdoc = "Sezionale_documento";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Sottofase = "Progressivo_sottofase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Stato_fase = "Stato_fase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Tempoattesa = "Tempo_attesa";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Tempocoda = "Tempo_coda";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string TempoTotlavorazione = "Tempo_totale_lavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string TempoTotpreparazione = "Tempo_totale_preparazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Terzista = "Codice_terzista";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string UomoLavorazione = "Ore_uomo_lavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string UomoPreparazione = "Ore_uomo_preparazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Variante_attrezzo = "Variante_attrezzo";
        }
        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string EntityName = "McWorkingCyclePD";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string EntitySetName = "McWorkingCyclePDSet";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Attrezzo = "Attrezzo";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Azienda = "Azienda";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Cadenzalavorazione = "Cadenzalavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Cadenzapreparazione = "Cadenzapreparazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Centro = "Centro";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Codfase = "Codfase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string DataFinelav = "DataFinelav";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string DataInilav = "DataInilav";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Descrfase = "Descrfase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Documento = "Documento";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Fase = "Fase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Lavorazione = "Lavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Macchina = "Macchina";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Numdoc = "Numdoc";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string NumPezzi = "NumPezzi";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string NumReg = "NumReg";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string ProgRiga = "ProgRiga";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Qtafase = "Qtafase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Qtalavorata = "Qtalavorata";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Qtascartata = "Qtascartata";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Reparto = "Reparto";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Riferimento = "Riferimento";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Sezdoc = "Sezdoc";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Sottofase = "Sottofase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Stato_fase = "Stato_fase";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Tempoattesa = "Tempoattesa";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Tempocoda = "Tempocoda";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string TempoTotlavorazione = "TempoTotlavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string TempoTotpreparazione = "TempoTotpreparazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Terzista = "Terzista";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string UomoLavorazione = "UomoLavorazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string UomoPreparazione = "UomoPreparazione";
            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            public const string Variante_attrezzo = "Variante_attrezzo";
        }
    
    }
}
