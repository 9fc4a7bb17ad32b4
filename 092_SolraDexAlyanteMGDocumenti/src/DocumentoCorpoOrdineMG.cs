/*
 * Holds one row of the DO31_DOCCORPOORD table as a serializable entity, with a property for each
 * column. Each property setter raises change notifications only when the value really changes.
 * Three key parts (DittaCg18, NumregCo99, ProgRiga) are read live from the parent DocumentoCorpoMG
 * while one is attached, and are kept as local copies otherwise. The nested key class reads and
 * writes those same parts through its owning entity. Equality and hashing are built on the three
 * key parts, plus optional extension hooks.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// Contains all the informations related to the entity DocumentoCorpoOrdineMG.
    /// </summary>
    [MetadataType(typeof(DocumentoCorpoOrdineMG_Validations))]
    [DataContract(IsReference = true)]
    public class DocumentoCorpoOrdineMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoOrdineMG.DocumentoCorpoOrdineMGKey>
    {
        /// <summary>
        /// Maps each persisted property to its column name in the table named by TableName. The
        /// names mirror the Informations constants, except Parent, EntityName and EntitySetName,
        /// which have no column here.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "DO31_DOCCORPOORD";
            public const string CodPiano = "DO31_CODPIANO";
            public const string CodTraclegdb = "DO31_CODTRACLEGDB";
            public const string CodTraclegwbs = "DO31_CODTRACLEGWBS";
            public const string Collicons = "DO31_COLLICONS";
            public const string Collitrasfddtcl = "DO31_COLLITRASFDDTCL";
            public const string Collitrasfp = "DO31_COLLITRASFP";
            public const string ContpcarPd79 = "DO31_CONTPCAR_PD79";
            public const string Datacons = "DO31_DATACONS";
            public const string Dataconsint = "DO31_DATACONSINT";
            public const string Dataconsorig = "DO31_DATACONSORIG";
            public const string Datafineoap = "DO31_DATAFINEOAP";
            public const string Datainizlav = "DO31_DATAINIZLAV";
            public const string Datainizoap = "DO31_DATAINIZOAP";
            public const string Datalancio = "DO31_DATALANCIO";
            public const string Datapianif = "DO31_DATAPIANIF";
            public const string DittaCg18 = "DO31_DITTA_CG18";
            public const string FlgConsconf = "DO31_FLGCONSCONF";
            public const string FlgNoevasparz = "DO31_FLGNOEVASPARZ";
            public const string FlgNonpiuev = "DO31_FLGNONPIUEV";
            public const string FlgNosugg = "DO31_FLGNOSUGG";
            public const string FlgRicpreev = "DO31_FLGRICPREEV";
            public const string FlgSospriga = "DO31_FLGSOSPRIGA";
            public const string Ggtollercons = "DO31_GGTOLLERCONS";
            public const string IndEvasdescsp = "DO31_INDEVASDESCSP";
            public const string IndStatocons = "DO31_INDSTATOCONS";
            public const string IndStatodescsp = "DO31_INDSTATODESCSP";
            public const string Numpiano = "DO31_NUMPIANO";
            public const string NumpropPd39 = "DO31_NUMPROP_PD39";
            public const string NumregCo99 = "DO31_NUMREG_CO99";
            public const string ProgRiga = "DO31_PROGRIGA";
            public const string ProgRigpiaPd80 = "DO31_PROGRIGPIA_PD80";
            public const string Qta1cons = "DO31_QTA1CONS";
            public const string Qta1lanc = "DO31_QTA1LANC";
            public const string Qta1prel = "DO31_QTA1PREL";
            public const string Qta1trasfddtcl = "DO31_QTA1TRASFDDTCL";
            public const string Qta1trasfp = "DO31_QTA1TRASFP";
            public const string Qta2cons = "DO31_QTA2CONS";
            public const string Qta2lanc = "DO31_QTA2LANC";
            public const string Qta2prel = "DO31_QTA2PREL";
            public const string Qta2trasfddtcl = "DO31_QTA2TRASFDDTCL";
            public const string Qta2trasfp = "DO31_QTA2TRASFP";
            public const string Valorecons = "DO31_VALORECONS";
        }

        /// <summary>
        /// Runs once, before the type is first used. It registers
        /// DocumentoCorpoOrdineMG_Validations with TypeDescriptor as the metadata source, so
        /// attributes declared there appear when this type's properties are inspected through
        /// TypeDescriptor, not only through the MetadataType attribute.
        /// </summary>
        static DocumentoCorpoOrdineMG()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoOrdineMG), typeof(DocumentoCorpoOrdineMG_Validations)), typeof(DocumentoCorpoOrdineMG));
        }

        /// <summary>
        /// Leaves every field at its default: strings and nullable values are null, and decimals
        /// and bytes are 0. Mandatory numeric properties therefore start at 0, not unset, and there
        /// is no parent yet.
        /// </summary>
        public DocumentoCorpoOrdineMG()
        {
        }

        #region Properties

        /// <summary>
        /// Backing field for CodPiano. Like every plain property below, the setter compares the new
        /// value with the field through object.Equals. Only on a difference does it raise
        /// OnPropertyChanging, store the value, then raise OnPropertyChanged, using the name from
        /// Informations. String comparison is ordinal and case-sensitive, so replacing "ab" with
        /// "AB" raises both events.
        /// </summary>
        string _codPiano;
        [DataMember]
        [MaxTextLength(5)]
        public string CodPiano
        {
            get
            {
                return this._codPiano;
            }
            set
            {
                // The changing event fires while the field still holds the old value, so handlers
                // can read the previous CodPiano. The changed event fires only after the store.
                // Assigning the current value raises neither event.
                if (!object.Equals(value, this._codPiano))
                {
                    this.OnPropertyChanging(Informations.CodPiano);
                    this._codPiano = value;
                    this.OnPropertyChanged(Informations.CodPiano);
                }
            }
        }

        /// <summary>
        /// Same change-notifying pattern as CodPiano. The text length limit comes from
        /// MaxTextLength(20) and is not enforced by the setter itself.
        /// </summary>
        string _codTraclegdb;
        [DataMember]
        [MaxTextLength(20)]
        public string CodTraclegdb
        {
            get
            {
                return this._codTraclegdb;
            }
            set
            {
                if (!object.Equals(value, this._codTraclegdb))
                {
                    this.OnPropertyChanging(Informations.CodTraclegdb);
                    this._codTraclegdb = value;
                    this.OnPropertyChanged(Informations.CodTraclegdb);
                }
            }
        }

        /// <summary>
        /// Same pattern and the same MaxTextLength(20) limit as CodTraclegdb. The setter stores any
        /// string, including null, without checking its length.
        /// </summary>
        string _codTraclegwbs;
        [DataMember]
        [MaxTextLength(20)]
        public string CodTraclegwbs
        {
            get
            {
                return this._codTraclegwbs;
            }
            set
            {
                if (!object.Equals(value, this._codTraclegwbs))
                {
                    this.OnPropertyChanging(Informations.CodTraclegwbs);
                    this._codTraclegwbs = value;
                    this.OnPropertyChanged(Informations.CodTraclegwbs);
                }
            }
        }

        /// <summary>
        /// A non-nullable Mandatory decimal. object.Equals on decimals compares numeric value, not
        /// scale: with 2.50 stored, assigning 2.5 counts as no change, so the field keeps 2.50 and
        /// no events are raised.
        /// </summary>
        decimal _collicons;
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
        public decimal Collicons
        {
            get
            {
                return this._collicons;
            }
            set
            {
                if (!object.Equals(value, this._collicons))
                {
                    this.OnPropertyChanging(Informations.Collicons);
                    this._collicons = value;
                    this.OnPropertyChanged(Informations.Collicons);
                }
            }
        }

        /// <summary>
        /// Nullable decimal: null and any number are unequal, so going from null to 0 raises both
        /// events. Null to null stays silent.
        /// </summary>
        decimal? _collitrasfddtcl;
        [DataMember]
        [WellFormedNumber(14, 3)]
        public decimal? Collitrasfddtcl
        {
            get
            {
                return this._collitrasfddtcl;
            }
            set
            {
                if (!object.Equals(value, this._collitrasfddtcl))
                {
                    this.OnPropertyChanging(Informations.Collitrasfddtcl);
                    this._collitrasfddtcl = value;
                    this.OnPropertyChanged(Informations.Collitrasfddtcl);
                }
            }
        }

        /// <summary>
        /// Same nullable pattern as Collitrasfddtcl. Clearing the value back to null is also
        /// reported as a change.
        /// </summary>
        decimal? _collitrasfp;
        [DataMember]
        [WellFormedNumber(14, 3)]
        public decimal? Collitrasfp
        {
            get
            {
                return this._collitrasfp;
            }
            set
            {
                if (!object.Equals(value, this._collitrasfp))
                {
                    this.OnPropertyChanging(Informations.Collitrasfp);
                    this._collitrasfp = value;
                    this.OnPropertyChanged(Informations.Collitrasfp);
                }
            }
        }

        /// <summary>
        /// A nullable decimal with WellFormedNumber(10, 0). The setter itself does not check the
        /// shape of the number; that is left to the validation attribute.
        /// </summary>
        decimal? _contpcarPd79;
        [DataMember]
        [WellFormedNumber(10, 0)]
        public decimal? ContpcarPd79
        {
            get
            {
                return this._contpcarPd79;
            }
            set
            {
                if (!object.Equals(value, this._contpcarPd79))
                {
                    this.OnPropertyChanging(Informations.ContpcarPd79);
                    this._contpcarPd79 = value;
                    this.OnPropertyChanged(Informations.ContpcarPd79);
                }
            }
        }

        /// <summary>
        /// Date setters compare through DateTime equality, which looks only at ticks. Assigning the
        /// same instant with a different DateTimeKind is therefore treated as no change, and the
        /// stored Kind stays as it was.
        /// </summary>
        DateTime? _datacons;
        [DataMember]
        public DateTime? Datacons
        {
            get
            {
                return this._datacons;
            }
            set
            {
                if (!object.Equals(value, this._datacons))
                {
                    this.OnPropertyChanging(Informations.Datacons);
                    this._datacons = value;
                    this.OnPropertyChanged(Informations.Datacons);
                }
            }
        }

        /// <summary>
        /// Same nullable date pattern as Datacons. Null to a date and a date to null both raise the
        /// pair of events.
        /// </summary>
        DateTime? _dataconsint;
        [DataMember]
        public DateTime? Dataconsint
        {
            get
            {
                return this._dataconsint;
            }
            set
            {
                if (!object.Equals(value, this._dataconsint))
                {
                    this.OnPropertyChanging(Informations.Dataconsint);
                    this._dataconsint = value;
                    this.OnPropertyChanged(Informations.Dataconsint);
                }
            }
        }

        DateTime? _dataconsorig;
        [DataMember]
        public DateTime? Dataconsorig
        {
            get
            {
                return this._dataconsorig;
            }
            set
            {
                if (!object.Equals(value, this._dataconsorig))
                {
                    this.OnPropertyChanging(Informations.Dataconsorig);
                    this._dataconsorig = value;
                    this.OnPropertyChanged(Informations.Dataconsorig);
                }
            }
        }

        /// <summary>
        /// Same nullable date pattern. No ordering between this date and any other date is enforced
        /// here.
        /// </summary>
        DateTime? _datafineoap;
        [DataMember]
        public DateTime? Datafineoap
        {
            get
            {
                return this._datafineoap;
            }
            set
            {
                if (!object.Equals(value, this._datafineoap))
                {
                    this.OnPropertyChanging(Informations.Datafineoap);
                    this._datafineoap = value;
                    this.OnPropertyChanged(Informations.Datafineoap);
                }
            }
        }

        DateTime? _datainizlav;
        [DataMember]
        public DateTime? Datainizlav
        {
            get
            {
                return this._datainizlav;
            }
            set
            {
                if (!object.Equals(value, this._datainizlav))
                {
                    this.OnPropertyChanging(Informations.Datainizlav);
                    this._datainizlav = value;
                    this.OnPropertyChanged(Informations.Datainizlav);
                }
            }
        }

        DateTime? _datainizoap;
        [DataMember]
        public DateTime? Datainizoap
        {
            get
            {
                return this._datainizoap;
            }
            set
            {
                if (!object.Equals(value, this._datainizoap))
                {
                    this.OnPropertyChanging(Informations.Datainizoap);
                    this._datainizoap = value;
                    this.OnPropertyChanged(Informations.Datainizoap);
                }
            }
        }

        /// <summary>
        /// Same nullable date pattern as the other date properties. The value is stored exactly as
        /// given.
        /// </summary>
        DateTime? _datalancio;
        [DataMember]
        public DateTime? Datalancio
        {
            get
            {
                return this._datalancio;
            }
            set
            {
                if (!object.Equals(value, this._datalancio))
                {
                    this.OnPropertyChanging(Informations.Datalancio);
                    this._datalancio = value;
                    this.OnPropertyChanged(Informations.Datalancio);
                }
            }
        }

        DateTime? _datapianif;
        [DataMember]
        public DateTime? Datapianif
        {
            get
            {
                return this._datapianif;
            }
            set
            {
                if (!object.Equals(value, this._datapianif))
                {
                    this.OnPropertyChanging(Informations.Datapianif);
                    this._datapianif = value;
                    this.OnPropertyChanged(Informations.Datapianif);
                }
            }
        }

        /// <summary>
        /// First of the three key parts. It is internal and its setter is private, so outside code
        /// changes it only through the key class or by attaching a parent.
        /// </summary>
        decimal _dittaCg18;
        [DataMember]
        [Mandatory]
        [WellFormedNumber(5, 0)]
        internal decimal DittaCg18
        {
            get
            {
                // While a parent is attached, the getter ignores the backing field and asks the
                // parent for "Ditta" on every read, so the key follows the parent. The cast
                // expects that value to be a decimal. When detached, it returns the stored field.
                if (this.Parent == null)
                    return this._dittaCg18;
                else
                {
                    decimal val = (decimal)this.Parent.GetPropertyValue("Ditta");
                    return (decimal)this.Parent.GetPropertyValue("Ditta");
                }
            }
            private set
            {
                // Events are raised and CurrentKey is updated only when the entity is detached and
                // the value differs. Example: detached with 0 stored, assigning 5 fires changing,
                // stores 5, then sets CurrentKey.DittaCg18 = 5. If that key's owner is this
                // entity, the key writes 5 back here; the field already equals 5, so the else
                // branch runs and the round trip ends.
                if (!object.Equals(value, this._dittaCg18)
                    && this.Parent == null)
                {
                    this.OnPropertyChanging(Informations.DittaCg18);
                    this._dittaCg18 = value;
                    this.CurrentKey.DittaCg18 = value;
                    this.OnPropertyChanged(Informations.DittaCg18);
                }
                else
                    this._dittaCg18 = value;
            }
        }

        /// <summary>
        /// Flags are stored as a byte and marked Flag and Mandatory. The setter accepts any byte
        /// value; it does not limit the range.
        /// </summary>
        byte _flgConsconf;
        [DataMember]
        [Flag]
        [Mandatory]
        public byte FlgConsconf
        {
            get
            {
                return this._flgConsconf;
            }
            set
            {
                if (!object.Equals(value, this._flgConsconf))
                {
                    this.OnPropertyChanging(Informations.FlgConsconf);
                    this._flgConsconf = value;
                    this.OnPropertyChanged(Informations.FlgConsconf);
                }
            }
        }

        /// <summary>
        /// Same byte flag pattern as FlgConsconf. Only a real change of the byte raises events.
        /// </summary>
        byte _flgNoevasparz;
        [DataMember]
        [Flag]
        [Mandatory]
        public byte FlgNoevasparz
        {
            get
            {
                return this._flgNoevasparz;
            }
            set
            {
                if (!object.Equals(value, this._flgNoevasparz))
                {
                    this.OnPropertyChanging(Informations.FlgNoevasparz);
                    this._flgNoevasparz = value;
                    this.OnPropertyChanged(Informations.FlgNoevasparz);
                }
            }
        }

        /// <summary>
        /// Same byte flag pattern. Defaults to 0 from the constructor.
        /// </summary>
        byte _flgNonpiuev;
        [DataMember]
        [Flag]
        [Mandatory]
        public byte FlgNonpiuev
        {
            get
            {
                return this._flgNonpiuev;
            }
            set
            {
                if (!object.Equals(value, this._flgNonpiuev))
                {
                    this.OnPropertyChanging(Informations.FlgNonpiuev);
                    this._flgNonpiuev = value;
                    this.OnPropertyChanged(Informations.FlgNonpiuev);
                }
            }
        }

        /// <summary>
        /// Same byte flag pattern. Defaults to 0 from the constructor.
        /// </summary>
        byte _flgNosugg;
        [DataMember]
        [Flag]
        [Mandatory]
        public byte FlgNosugg
        {
            get
            {
                return this._flgNosugg;
            }
            set
            {
                if (!object.Equals(value, this._flgNosugg))
                {
                    this.OnPropertyChanging(Informations.FlgNosugg);
                    this._flgNosugg = value;
                    this.OnPropertyChanged(Informations.FlgNosugg);
                }
            }
        }

        /// <summary>
        /// Same byte flag pattern. Defaults to 0 from the constructor.
        /// </summary>
        byte _flgRicpreev;
        [DataMember]
        [Flag]
        [Mandatory]
        public byte FlgRicpreev
        {
            get
            {
                return this._flgRicpreev;
            }
            set
            {
                if (!object.Equals(value, this._flgRicpreev))
                {
                    this.OnPropertyChanging(Informations.FlgRicpreev);
                    this._flgRicpreev = value;
                    this.OnPropertyChanged(Informations.FlgRicpreev);
                }
            }
        }

        /// <summary>
        /// Same byte flag pattern. Defaults to 0 from the constructor.
        /// </summary>
        byte _flgSospriga;
        [DataMember]
        [Flag]
        [Mandatory]
        public byte FlgSospriga
        {
            get
            {
                return this._flgSospriga;
            }
            set
            {
                if (!object.Equals(value, this._flgSospriga))
                {
                    this.OnPropertyChanging(Informations.FlgSospriga);
                    this._flgSospriga = value;
                    this.OnPropertyChanged(Informations.FlgSospriga);
                }
            }
        }

        /// <summary>
        /// Nullable decimal with WellFormedNumber(3, 0), following the same nullable pattern as the
        /// other optional numbers.
        /// </summary>
        decimal? _ggtollercons;
        [DataMember]
        [WellFormedNumber(3, 0)]
        public decimal? Ggtollercons
        {
            get
            {
                return this._ggtollercons;
            }
            set
            {
                if (!object.Equals(value, this._ggtollercons))
                {
                    this.OnPropertyChanging(Informations.Ggtollercons);
                    this._ggtollercons = value;
                    this.OnPropertyChanged(Informations.Ggtollercons);
                }
            }
        }

        /// <summary>
        /// Mandatory byte without the Flag attribute, unlike the Flg properties. The setter treats
        /// it as a plain value.
        /// </summary>
        byte _indEvasdescsp;
        [DataMember]
        [Mandatory]
        public byte IndEvasdescsp
        {
            get
            {
                return this._indEvasdescsp;
            }
            set
            {
                if (!object.Equals(value, this._indEvasdescsp))
                {
                    this.OnPropertyChanging(Informations.IndEvasdescsp);
                    this._indEvasdescsp = value;
                    this.OnPropertyChanged(Informations.IndEvasdescsp);
                }
            }
        }

        /// <summary>
        /// Same mandatory byte pattern as IndEvasdescsp. Defaults to 0 from the constructor.
        /// </summary>
        byte _indStatocons;
        [DataMember]
        [Mandatory]
        public byte IndStatocons
        {
            get
            {
                return this._indStatocons;
            }
            set
            {
                if (!object.Equals(value, this._indStatocons))
                {
                    this.OnPropertyChanging(Informations.IndStatocons);
                    this._indStatocons = value;
                    this.OnPropertyChanged(Informations.IndStatocons);
                }
            }
        }

        /// <summary>
        /// Same mandatory byte pattern. Defaults to 0 from the constructor.
        /// </summary>
        byte _indStatodescsp;
        [DataMember]
        [Mandatory]
        public byte IndStatodescsp
        {
            get
            {
                return this._indStatodescsp;
            }
            set
            {
                if (!object.Equals(value, this._indStatodescsp))
                {
                    this.OnPropertyChanging(Informations.IndStatodescsp);
                    this._indStatodescsp = value;
                    this.OnPropertyChanged(Informations.IndStatodescsp);
                }
            }
        }

        /// <summary>
        /// Optional decimal with WellFormedNumber(6, 0), following the same nullable pattern.
        /// </summary>
        decimal? _numpiano;
        [DataMember]
        [WellFormedNumber(6, 0)]
        public decimal? Numpiano
        {
            get
            {
                return this._numpiano;
            }
            set
            {
                if (!object.Equals(value, this._numpiano))
                {
                    this.OnPropertyChanging(Informations.Numpiano);
                    this._numpiano = value;
                    this.OnPropertyChanged(Informations.Numpiano);
                }
            }
        }

        /// <summary>
        /// Optional decimal with WellFormedNumber(10, 0), following the same nullable pattern.
        /// </summary>
        decimal? _numpropPd39;
        [DataMember]
        [WellFormedNumber(10, 0)]
        public decimal? NumpropPd39
        {
            get
            {
                return this._numpropPd39;
            }
            set
            {
                if (!object.Equals(value, this._numpropPd39))
                {
                    this.OnPropertyChanging(Informations.NumpropPd39);
                    this._numpropPd39 = value;
                    this.OnPropertyChanged(Informations.NumpropPd39);
                }
            }
        }

        /// <summary>
        /// Second key part, a string. It works like DittaCg18 but reads the parent's "NumReg" while
        /// attached. Detached and never set, it is null, which GetHashCode maps to 0.
        /// </summary>
        string _numregCo99;
        [DataMember]
        [MaxTextLength(12)]
        [Mandatory]
        internal string NumregCo99
        {
            get
            {
                // The parent lookup happens on each read, so a change to the parent's "NumReg"
                // shows up here at once, without any event from this entity.
                if (this.Parent == null)
                    return this._numregCo99;
                else
                {
                    string val = (string)this.Parent.GetPropertyValue("NumReg");
                    return (string)this.Parent.GetPropertyValue("NumReg");
                }
            }
            private set
            {
                // Same rule as DittaCg18: notification and the CurrentKey update happen only when
                // detached and the value differs. Otherwise the field is just overwritten.
                if (!object.Equals(value, this._numregCo99)
                    && this.Parent == null)
                {
                    this.OnPropertyChanging(Informations.NumregCo99);
                    this._numregCo99 = value;
                    this.CurrentKey.NumregCo99 = value;
                    this.OnPropertyChanged(Informations.NumregCo99);
                }
                else
                    this._numregCo99 = value;
            }
        }

        /// <summary>
        /// Third key part. It works like DittaCg18 but reads the parent's property named
        /// "ProgrRiga", which is spelled differently from this property's own name.
        /// </summary>
        decimal _progRiga;
        [DataMember]
        [WellFormedNumber(6, 0)]
        [Mandatory]
        internal decimal ProgRiga
        {
            get
            {
                if (this.Parent == null)
                    return this._progRiga;
                else
                {
                    decimal val = (decimal)this.Parent.GetPropertyValue("ProgrRiga");
                    return (decimal)this.Parent.GetPropertyValue("ProgrRiga");
                }
            }
            private set
            {
                // Same rule as the other key parts. When detached it pushes the value into
                // CurrentKey, whose setter may write back here; because the field is already
                // equal, that write-back takes the silent else branch.
                if (!object.Equals(value, this._progRiga)
                    && this.Parent == null)
                {
                    this.OnPropertyChanging(Informations.ProgRiga);
                    this._progRiga = value;
                    this.CurrentKey.ProgRiga = value;
                    this.OnPropertyChanged(Informations.ProgRiga);
                }
                else
                    this._progRiga = value;
            }
        }

        /// <summary>
        /// Optional decimal with WellFormedNumber(4, 0). It is not part of the key, despite the
        /// similar ProgRiga name.
        /// </summary>
        decimal? _progRigpiaPd80;
        [DataMember]
        [WellFormedNumber(4, 0)]
        public decimal? ProgRigpiaPd80
        {
            get
            {
                return this._progRigpiaPd80;
            }
            set
            {
                if (!object.Equals(value, this._progRigpiaPd80))
                {
                    this.OnPropertyChanging(Informations.ProgRigpiaPd80);
                    this._progRigpiaPd80 = value;
                    this.OnPropertyChanged(Informations.ProgRigpiaPd80);
                }
            }
        }

        /// <summary>
        /// Mandatory decimal, compared by numeric value like Collicons, so a change of scale alone
        /// raises no events.
        /// </summary>
        decimal _qta1cons;
        [DataMember]
        [WellFormedNumber(14, 3)]
        [Mandatory]
        public decimal Qta1cons
        {
            get
            {
                return this._qta1cons;
            }
            set
            {
                if (!object.Equals(value, this._qta1cons))
                {
                    this.OnPropertyChanging(Informations.Qta1cons);
                    this._qta1cons = value;
                    this.OnPropertyChanged(Informations.Qta1cons);
                }
            }
        }

        /// <summary>
        /// Same mandatory decimal pattern as Qta1cons. Starts at 0.
        /// </summary>
        decimal _qta1lanc;
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
        public decimal Qta1lanc
        {
            get
            {
                return this._qta1lanc;
            }
            set
            {
                if (!object.Equals(value, this._qta1lanc))
                {
                    this.OnPropertyChanging(Informations.Qta1lanc);
                    this._qta1lanc = value;
                    this.OnPropertyChanged(Informations.Qta1lanc);
                }
            }
        }

        /// <summary>
        /// Same mandatory decimal pattern as Qta1cons. Starts at 0.
        /// </summary>
        decimal _qta1prel;
        [DataMember]
        [WellFormedNumber(14, 3)]
        [Mandatory]
        public decimal Qta1prel
        {
            get
            {
                return this._qta1prel;
            }
            set
            {
                if (!object.Equals(value, this._qta1prel))
                {
                    this.OnPropertyChanging(Informations.Qta1prel);
                    this._qta1prel = value;
                    this.OnPropertyChanged(Informations.Qta1prel);
                }
            }
        }

        /// <summary>
        /// Optional decimal, following the same nullable pattern as Collitrasfddtcl.
        /// </summary>
        decimal? _qta1trasfddtcl;
        [DataMember]
        [WellFormedNumber(14, 3)]
        public decimal? Qta1trasfddtcl
        {
            get
            {
                return this._qta1trasfddtcl;
            }
            set
            {
                if (!object.Equals(value, this._qta1trasfddtcl))
                {
                    this.OnPropertyChanging(Informations.Qta1trasfddtcl);
                    this._qta1trasfddtcl = value;
                    this.OnPropertyChanged(Informations.Qta1trasfddtcl);
                }
            }
        }

        decimal? _qta1trasfp;
        [DataMember]
        [WellFormedNumber(14, 3)]
        public decimal? Qta1trasfp
        {
            get
            {
                return this._qta1trasfp;
            }
            set
            {
                if (!object.Equals(value, this._qta1trasfp))
                {
                    this.OnPropertyChanging(Informations.Qta1trasfp);
                    this._qta1trasfp = value;
                    this.OnPropertyChanged(Informations.Qta1trasfp);
                }
            }
        }

        /// <summary>
        /// Mandatory decimal, the second-quantity counterpart of Qta1cons. No relation between the
        /// two quantities is enforced here.
        /// </summary>
        decimal _qta2cons;
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
        public decimal Qta2cons
        {
            get
            {
                return this._qta2cons;
            }
            set
            {
                if (!object.Equals(value, this._qta2cons))
                {
                    this.OnPropertyChanging(Informations.Qta2cons);
                    this._qta2cons = value;
                    this.OnPropertyChanged(Informations.Qta2cons);
                }
            }
        }

        decimal _qta2lanc;
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
        public decimal Qta2lanc
        {
            get
            {
                return this._qta2lanc;
            }
            set
            {
                if (!object.Equals(value, this._qta2lanc))
                {
                    this.OnPropertyChanging(Informations.Qta2lanc);
                    this._qta2lanc = value;
                    this.OnPropertyChanged(Informations.Qta2lanc);
                }
            }
        }

        decimal _qta2prel;
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
        public decimal Qta2prel
        {
            get
            {
                return this._qta2prel;
            }
            set
            {
                if (!object.Equals(value, this._qta2prel))
                {
                    this.OnPropertyChanging(Informations.Qta2prel);
                    this._qta2prel = value;
                    this.OnPropertyChanged(Informations.Qta2prel);
                }
            }
        }

        /// <summary>
        /// Optional decimal, following the same nullable pattern as Qta1trasfddtcl.
        /// </summary>
        decimal? _qta2trasfddtcl;
        [DataMember]
        [WellFormedNumber(14, 3)]
        public decimal? Qta2trasfddtcl
        {
            get
            {
                return this._qta2trasfddtcl;
            }
            set
            {
                if (!object.Equals(value, this._qta2trasfddtcl))
                {
                    this.OnPropertyChanging(Informations.Qta2trasfddtcl);
                    this._qta2trasfddtcl = value;
                    this.OnPropertyChanged(Informations.Qta2trasfddtcl);
                }
            }
        }

        decimal? _qta2trasfp;
        [DataMember]
        [WellFormedNumber(14, 3)]
        public decimal? Qta2trasfp
        {
            get
            {
                return this._qta2trasfp;
            }
            set
            {
                if (!object.Equals(value, this._qta2trasfp))
                {
                    this.OnPropertyChanging(Informations.Qta2trasfp);
                    this._qta2trasfp = value;
                    this.OnPropertyChanged(Informations.Qta2trasfp);
                }
            }
        }

        /// <summary>
        /// Mandatory decimal with WellFormedNumber(15, 2), compared by numeric value like the other
        /// decimals.
        /// </summary>
        decimal _valorecons;
        [DataMember]
        [Mandatory]
        [WellFormedNumber(15, 2)]
        public decimal Valorecons
        {
            get
            {
                return this._valorecons;
            }
            set
            {
                if (!object.Equals(value, this._valorecons))
                {
                    this.OnPropertyChanging(Informations.Valorecons);
                    this._valorecons = value;
                    this.OnPropertyChanged(Informations.Valorecons);
                }
            }
        }

        #endregion

        #region Key Management

        /// <summary>
        /// Typed view of the key held by the base entity. The cast expects that key to be a
        /// DocumentoCorpoOrdineMGKey, which both CreateKey overloads produce.
        /// </summary>
        public DocumentoCorpoOrdineMGKey CurrentKey { get { return (DocumentoCorpoOrdineMGKey)((IEntityWithKey)this).CurrentKey; } }

        /// <summary>
        /// Create an empty key.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            // Builds a key with no entity, so its parts come from its own fields, which start at
            // 0, null and 0.
            return new DocumentoCorpoOrdineMGKey();
        }

        /// <summary>
        /// Create a key using the provided entity.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The cast throws InvalidCastException if an entity of any other type is passed.
            return new DocumentoCorpoOrdineMGKey((DocumentoCorpoOrdineMG)currentEntity);
        }

        /// <summary>
        /// Each key part reads through the owning entity when one is set, and otherwise from the
        /// key's own field. A setter writes both, so the key and the entity stay in step.
        /// </summary>
        [DataContract(IsReference = true)]
        public class DocumentoCorpoOrdineMGKey : BaseKey
        {
            decimal _dittaCg18;
            [DataMember]
            public decimal DittaCg18
            {
                get
                {
                    // With an owner, this returns the entity's DittaCg18, which in turn may come
                    // from the entity's parent. The key's own field is then not used for reads.
                    if (this.EntityOwner != null)
                        return ((DocumentoCorpoOrdineMG)this.EntityOwner).DittaCg18;
                    else
                        return _dittaCg18;
                }
                set
                {
                    // The local copy is stored first, so the key keeps the value even without an
                    // owner. The owner's private setter is reachable because this class is nested
                    // in the entity.
                    _dittaCg18 = value;
                    if (this.EntityOwner != null)
                        ((DocumentoCorpoOrdineMG)this.EntityOwner).DittaCg18 = value;
                }
            }

            string _numregCo99;
            [DataMember]
            public string NumregCo99
            {
                get
                {
                    // Like DittaCg18, reads go through the owner when present, so they reflect the
                    // parent's "NumReg" once attached.
                    if (this.EntityOwner != null)
                        return ((DocumentoCorpoOrdineMG)this.EntityOwner).NumregCo99;
                    else
                        return _numregCo99;
                }
                set
                {
                    // Stores locally, then forwards to the owner. The owner's setter returns here
                    // only once, and that second pass ends because the owner's field already
                    // matches.
                    _numregCo99 = value;
                    if (this.EntityOwner != null)
                        ((DocumentoCorpoOrdineMG)this.EntityOwner).NumregCo99 = value;
                }
            }

            decimal _progRiga;
            [DataMember]
            public decimal ProgRiga
            {
                get
                {
                    // Reads go through the owner when present, and so through to the parent's
                    // "ProgrRiga" once attached.
                    if (this.EntityOwner != null)
                        return ((DocumentoCorpoOrdineMG)this.EntityOwner).ProgRiga;
                    else
                        return _progRiga;
                }
                set
                {
                    _progRiga = value;
                    if (this.EntityOwner != null)
                        ((DocumentoCorpoOrdineMG)this.EntityOwner).ProgRiga = value;
                }
            }

            public DocumentoCorpoOrdineMGKey()
            {
            }

            /// <summary>
            /// Passes the entity to BaseKey; the reads above then depend on whatever EntityOwner
            /// that base sets.
            /// </summary>
            public DocumentoCorpoOrdineMGKey(DocumentoCorpoOrdineMG currentEntity)
                : base(currentEntity)
            {
            }
        }

        #endregion

        #region Parents

        /// <summary>
        /// The parent is stored as the base ParentEntity; reading it returns null if that object is
        /// not a DocumentoCorpoMG.
        /// </summary>
        [DataMember]
        public DocumentoCorpoMG Parent
        {
            get { return ((IEntity)this).ParentEntity as DocumentoCorpoMG; }
            internal set
            {
                // Reassigning the same parent does nothing, and in particular does not copy the
                // key parts again.
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    this.OnPropertyChanging(Informations.Parent);

                    ((IEntity)this).ParentEntity = value;

                    // ParentEntity is already set, so the three key setters below take their
                    // silent branch. They only refresh the backing fields with the parent's
                    // values, without events or CurrentKey updates. Example: a parent whose Ditta
                    // is 3 leaves _dittaCg18 at 3.
                    if (value != null)
                    {
                        this.DittaCg18 = (decimal)this.Parent.GetPropertyValue("Ditta");
                        this.NumregCo99 = (string)this.Parent.GetPropertyValue("NumReg");
                        this.ProgRiga = (decimal)this.Parent.GetPropertyValue("ProgrRiga");
                    }

                    // Raised after the copies, so handlers see key parts consistent with the new
                    // parent. Setting null skips the copies, and the detached entity then reports
                    // the last copied values.
                    this.OnPropertyChanged(Informations.Parent);
                }
            }
        }

        #endregion

        #region Equality operations

        /// <summary>
        /// Equality goes through four gates in order: base.Equals, then the three key parts, then
        /// CustomEqualityEvaluationForAddedItems, then the optional ExtendEquals. Any false result
        /// stops the check.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;

            // The direct cast expects obj to be this type once base.Equals has accepted it; any
            // other type would throw here.
            DocumentoCorpoOrdineMG other = (DocumentoCorpoOrdineMG)obj;

            // Key parts are compared through their getters, so attached entities compare using the
            // parent's current values.
            if (!object.Equals(this.DittaCg18, other.DittaCg18))
                return false;
            if (!object.Equals(this.NumregCo99, other.NumregCo99))
                return false;
            if (!object.Equals(this.ProgRiga, other.ProgRiga))
                return false;

            // CustomEqualityEvaluationForAddedItems is defined outside this class. A false result
            // rejects equality even when all key parts match.
            if (!CustomEqualityEvaluationForAddedItems(other))
                return false;
            // If this instance implements ICanExtendEntityEquals, its ExtendEquals decides the
            // final result; otherwise key equality is enough.
            ICanExtendEntityEquals<DocumentoCorpoOrdineMG> self = this as ICanExtendEntityEquals<DocumentoCorpoOrdineMG>;

            if (self == null)
                return true;
            else
                return self.ExtendEquals(other);
        }

        public override int GetHashCode()
        {
            int baseHashCode;
            ICanExtendEntityEquals<DocumentoCorpoOrdineMG> self;

            // The three key hashes are combined with XOR, and a null NumregCo99 adds 0. Example:
            // with a null NumregCo99 the result is DittaCg18.GetHashCode() ^
            // ProgRiga.GetHashCode(). Because the getters read from the parent, the hash changes
            // when the parent's values change.
            baseHashCode = DittaCg18.GetHashCode() ^ (NumregCo99 != null ? NumregCo99.GetHashCode() : 0) ^ ProgRiga.GetHashCode();
            self = this as ICanExtendEntityEquals<DocumentoCorpoOrdineMG>;

            // The extension hash is mixed in only when ExtendEquals also takes part in Equals,
            // which keeps the two in step.
            if (self == null)
                return baseHashCode;
            else
                return baseHashCode ^ self.ExtendGetHashCode();
        }

        /// <summary>
        /// Reference casts avoid calling this operator recursively. Two nulls are equal, a null
        /// left side with a non-null right side is not, and otherwise Equals decides.
        /// </summary>
        public static bool operator ==(DocumentoCorpoOrdineMG obj, DocumentoCorpoOrdineMG other)
        {
            if ((object)obj != null)
                return obj.Equals(other);

            return (object)other == null;
        }

        public static bool operator !=(DocumentoCorpoOrdineMG obj, DocumentoCorpoOrdineMG other)
        {
            // Defined as the exact negation of ==, so both operators share the same null handling.
            return !(obj == other);
        }

        #endregion

        /// <summary>
        /// Property names used in change notifications and by name-based lookups. It also holds the
        /// entity name and entity set name, and adds Parent, which has no column.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "DocumentoCorpoOrdineMG";
            public const string EntitySetName = "DocumentoCorpoOrdineMGSet";
            public const string CodPiano = "CodPiano";
            public const string CodTraclegdb = "CodTraclegdb";
            public const string CodTraclegwbs = "CodTraclegwbs";
            public const string Collicons = "Collicons";
            public const string Collitrasfddtcl = "Collitrasfddtcl";
            public const string Collitrasfp = "Collitrasfp";
            public const string ContpcarPd79 = "ContpcarPd79";
            public const string Datacons = "Datacons";
            public const string Dataconsint = "Dataconsint";
            public const string Dataconsorig = "Dataconsorig";
            public const string Datafineoap = "Datafineoap";
            public const string Datainizlav = "Datainizlav";
            public const string Datainizoap = "Datainizoap";
            public const string Datalancio = "Datalancio";
            public const string Datapianif = "Datapianif";
            public const string DittaCg18 = "DittaCg18";
            public const string FlgConsconf = "FlgConsconf";
            public const string FlgNoevasparz = "FlgNoevasparz";
            public const string FlgNonpiuev = "FlgNonpiuev";
            public const string FlgNosugg = "FlgNosugg";
            public const string FlgRicpreev = "FlgRicpreev";
            public const string FlgSospriga = "FlgSospriga";
            public const string Ggtollercons = "Ggtollercons";
            public const string IndEvasdescsp = "IndEvasdescsp";
            public const string IndStatocons = "IndStatocons";
            public const string IndStatodescsp = "IndStatodescsp";
            public const string Numpiano = "Numpiano";
            public const string NumpropPd39 = "NumpropPd39";
            public const string NumregCo99 = "NumregCo99";
            public const string ProgRiga = "ProgRiga";
            public const string ProgRigpiaPd80 = "ProgRigpiaPd80";
            public const string Qta1cons = "Qta1cons";
            public const string Qta1lanc = "Qta1lanc";
            public const string Qta1prel = "Qta1prel";
            public const string Qta1trasfddtcl = "Qta1trasfddtcl";
            public const string Qta1trasfp = "Qta1trasfp";
            public const string Qta2cons = "Qta2cons";
            public const string Qta2lanc = "Qta2lanc";
            public const string Qta2prel = "Qta2prel";
            public const string Qta2trasfddtcl = "Qta2trasfddtcl";
            public const string Qta2trasfp = "Qta2trasfp";
            public const string Valorecons = "Valorecons";
            /// <summary>
            /// Raised as the property name when the parent is reassigned; the key parts copied at
            /// that moment raise no events of their own.
            /// </summary>
            public const string Parent = "Parent";
        }
    }
}
