/*
 * An entity whose table and column names DatabaseInformations lists, with change notification on
 * every property. Each of the 21 properties wraps a private field. Its setter raises
 * OnPropertyChanging, stores the value and raises OnPropertyChanged only when the new value
 * differs by object.Equals, so reassigning the same value is silent. Attributes on each property
 * carry length, number-format and mandatory rules. The static constructor registers
 * AnagraficaDistintaBasePD_Validations as a further metadata source. Iddisba is the key that
 * Equals, GetHashCode and AnagraficaDistintaBasePDKey work with.
 */
#region Usings

using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

#endregion Usings

namespace SolraDex.Alyante.PD_TabelleModulo
{
    [MetadataType(typeof(AnagraficaDistintaBasePD_Validations))]
    [DataContract(IsReference = true)]
    public partial class AnagraficaDistintaBasePD : BaseEntity
    {
        #region CustomCode

        #endregion CustomCode

        #region Members

        /// <summary>
        /// Decimal fields start at 0 and Nullable ones at null, so a new entity has Iddisba 0 until
        /// it is assigned.
        /// </summary>
        private string _codArtMg66;
        private string _codiceDb;
        private decimal _dittaCg18;
        private Nullable<DateTime> _dtcreaz;
        private string _esclfigl1Mg82;
        private string _esclfigl2Mg82;
        private string _esclfigl3Mg82;
        private string _esclfigl4Mg82;
        private string _esclpadre1Mg82;
        private string _esclpadre2Mg82;
        private string _esclpadre3Mg82;
        private string _esclpadre4Mg82;
        private Guid _guid;
        private decimal _iddisba;
        private Nullable<decimal> _iddisbaorigine;
        private Nullable<decimal> _idmediaCg99;
        private decimal _indTipoespl;
        private Nullable<decimal> _lottorif;
        private string _nota;
        private string _opzione;
        private Nullable<decimal> _tipoDistinta;

        #endregion Members

        #region Static Ctor

        /// <summary>
        /// Runs once, before the type is first used. AddProviderTransparent layers an
        /// AssociatedMetadataTypeTypeDescriptionProvider over the type. TypeDescriptor queries for
        /// attributes on AnagraficaDistintaBasePD then also return those declared on
        /// AnagraficaDistintaBasePD_Validations; the MetadataType attribute alone does not make
        /// TypeDescriptor readers see them.
        /// </summary>
        static AnagraficaDistintaBasePD()
        {
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaDistintaBasePD), typeof(AnagraficaDistintaBasePD_Validations)),
                typeof(AnagraficaDistintaBasePD));
        }

        #endregion Static Ctor

        #region Default Ctor

        public AnagraficaDistintaBasePD()
        {
        }

        #endregion Default Ctor

        #region Properties

        /// <summary>
        /// Mandatory, with a cap of 25 by MaxTextLength.
        /// </summary>
        [Mandatory]
        [MaxTextLength(25)]
        [DataMember]
        public string CodArtMg66
        {
            get
            {
                return this._codArtMg66;
            }

            set
            {
                // object.Equals compares strings by content and treats two nulls as equal, so
                // setting the same text or null over null raises no events. OnPropertyChanging
                // fires before the field changes, so its handlers still see the old value.
                if (!object.Equals(value, this._codArtMg66))
                {
                    this.OnPropertyChanging("CodArtMg66");
                    this._codArtMg66 = value;
                    this.OnPropertyChanged("CodArtMg66");
                }
            }
        }

        [MaxTextLength(25)]
        [DataMember]
        [Mandatory]
        public string CodiceDb
        {
            get
            {
                return this._codiceDb;
            }

            set
            {
                if (!object.Equals(value, this._codiceDb))
                {
                    this.OnPropertyChanging("CodiceDb");
                    this._codiceDb = value;
                    this.OnPropertyChanged("CodiceDb");
                }
            }
        }

        /// <summary>
        /// A non-nullable decimal, so it holds 0 until it is assigned.
        /// </summary>
        [Mandatory]
        [WellFormedNumber(5, 0)]
        [DataMember]
        public decimal DittaCg18
        {
            get
            {
                return this._dittaCg18;
            }

            set
            {
                // object.Equals on boxed decimals ignores scale. Storing 1.00m over 1.0m counts as
                // no change: no events fire and the field keeps 1.0m.
                if (!object.Equals(value, this._dittaCg18))
                {
                    this.OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
            }
        }

        /// <summary>
        /// Optional; a Nullable&lt;DateTime&gt; with no value boxes to null, so assigning null over
        /// null raises nothing.
        /// </summary>
        [DataMember]
        public Nullable<DateTime> Dtcreaz
        {
            get
            {
                return this._dtcreaz;
            }

            set
            {
                if (!object.Equals(value, this._dtcreaz))
                {
                    this.OnPropertyChanging("Dtcreaz");
                    this._dtcreaz = value;
                    this.OnPropertyChanged("Dtcreaz");
                }
            }
        }

        /// <summary>
        /// The four Esclfigl and four Esclpadre properties share one shape: optional strings capped
        /// by MaxTextLength(2), each with its own field and notification name.
        /// </summary>
        [MaxTextLength(2)]
        [DataMember]
        public string Esclfigl1Mg82
        {
            get
            {
                return this._esclfigl1Mg82;
            }

            set
            {
                if (!object.Equals(value, this._esclfigl1Mg82))
                {
                    this.OnPropertyChanging("Esclfigl1Mg82");
                    this._esclfigl1Mg82 = value;
                    this.OnPropertyChanged("Esclfigl1Mg82");
                }
            }
        }

        [MaxTextLength(2)]
        [DataMember]
        public string Esclfigl2Mg82
        {
            get
            {
                return this._esclfigl2Mg82;
            }

            set
            {
                if (!object.Equals(value, this._esclfigl2Mg82))
                {
                    this.OnPropertyChanging("Esclfigl2Mg82");
                    this._esclfigl2Mg82 = value;
                    this.OnPropertyChanged("Esclfigl2Mg82");
                }
            }
        }

        [MaxTextLength(2)]
        [DataMember]
        public string Esclfigl3Mg82
        {
            get
            {
                return this._esclfigl3Mg82;
            }

            set
            {
                if (!object.Equals(value, this._esclfigl3Mg82))
                {
                    this.OnPropertyChanging("Esclfigl3Mg82");
                    this._esclfigl3Mg82 = value;
                    this.OnPropertyChanged("Esclfigl3Mg82");
                }
            }
        }

        [MaxTextLength(2)]
        [DataMember]
        public string Esclfigl4Mg82
        {
            get
            {
                return this._esclfigl4Mg82;
            }

            set
            {
                if (!object.Equals(value, this._esclfigl4Mg82))
                {
                    this.OnPropertyChanging("Esclfigl4Mg82");
                    this._esclfigl4Mg82 = value;
                    this.OnPropertyChanged("Esclfigl4Mg82");
                }
            }
        }

        [MaxTextLength(2)]
        [DataMember]
        public string Esclpadre1Mg82
        {
            get
            {
                return this._esclpadre1Mg82;
            }

            set
            {
                if (!object.Equals(value, this._esclpadre1Mg82))
                {
                    this.OnPropertyChanging("Esclpadre1Mg82");
                    this._esclpadre1Mg82 = value;
                    this.OnPropertyChanged("Esclpadre1Mg82");
                }
            }
        }

        [MaxTextLength(2)]
        [DataMember]
        public string Esclpadre2Mg82
        {
            get
            {
                return this._esclpadre2Mg82;
            }

            set
            {
                if (!object.Equals(value, this._esclpadre2Mg82))
                {
                    this.OnPropertyChanging("Esclpadre2Mg82");
                    this._esclpadre2Mg82 = value;
                    this.OnPropertyChanged("Esclpadre2Mg82");
                }
            }
        }

        [MaxTextLength(2)]
        [DataMember]
        public string Esclpadre3Mg82
        {
            get
            {
                return this._esclpadre3Mg82;
            }

            set
            {
                if (!object.Equals(value, this._esclpadre3Mg82))
                {
                    this.OnPropertyChanging("Esclpadre3Mg82");
                    this._esclpadre3Mg82 = value;
                    this.OnPropertyChanged("Esclpadre3Mg82");
                }
            }
        }

        [MaxTextLength(2)]
        [DataMember]
        public string Esclpadre4Mg82
        {
            get
            {
                return this._esclpadre4Mg82;
            }

            set
            {
                if (!object.Equals(value, this._esclpadre4Mg82))
                {
                    this.OnPropertyChanging("Esclpadre4Mg82");
                    this._esclpadre4Mg82 = value;
                    this.OnPropertyChanged("Esclpadre4Mg82");
                }
            }
        }

        /// <summary>
        /// Mandatory; nothing in this class assigns it, so callers must set it.
        /// </summary>
        [Mandatory]
        [DataMember]
        public Guid Guid
        {
            get
            {
                return this._guid;
            }

            set
            {
                if (!object.Equals(value, this._guid))
                {
                    this.OnPropertyChanging("Guid");
                    this._guid = value;
                    this.OnPropertyChanged("Guid");
                }
            }
        }

        /// <summary>
        /// Key member: Equals compares it, GetHashCode hashes it, and an attached
        /// AnagraficaDistintaBasePDKey reads and writes it.
        /// </summary>
        [Mandatory]
        [WellFormedNumber(18, 0)]
        [DataMember]
        public decimal Iddisba
        {
            get
            {
                return this._iddisba;
            }

            set
            {
                // A key's setter writes here while attached. Changing the key therefore raises
                // these Iddisba notifications, and setting a key to its current value raises none.
                if (!object.Equals(value, this._iddisba))
                {
                    this.OnPropertyChanging("Iddisba");
                    this._iddisba = value;
                    this.OnPropertyChanged("Iddisba");
                }
            }
        }

        /// <summary>
        /// Optional, with the same WellFormedNumber(18, 0) as Iddisba.
        /// </summary>
        [WellFormedNumber(18, 0)]
        [DataMember]
        public Nullable<decimal> Iddisbaorigine
        {
            get
            {
                return this._iddisbaorigine;
            }

            set
            {
                if (!object.Equals(value, this._iddisbaorigine))
                {
                    this.OnPropertyChanging("Iddisbaorigine");
                    this._iddisbaorigine = value;
                    this.OnPropertyChanged("Iddisbaorigine");
                }
            }
        }

        /// <summary>
        /// Optional, WellFormedNumber(12, 0).
        /// </summary>
        [WellFormedNumber(12, 0)]
        [DataMember]
        public Nullable<decimal> IdmediaCg99
        {
            get
            {
                return this._idmediaCg99;
            }

            set
            {
                if (!object.Equals(value, this._idmediaCg99))
                {
                    this.OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        /// <summary>
        /// Mandatory non-nullable decimal, WellFormedNumber(2, 0); it holds 0 until it is assigned.
        /// </summary>
        [Mandatory]
        [WellFormedNumber(2, 0)]
        [DataMember]
        public decimal IndTipoespl
        {
            get
            {
                return this._indTipoespl;
            }

            set
            {
                if (!object.Equals(value, this._indTipoespl))
                {
                    this.OnPropertyChanging("IndTipoespl");
                    this._indTipoespl = value;
                    this.OnPropertyChanged("IndTipoespl");
                }
            }
        }

        /// <summary>
        /// Optional, and the only property whose second WellFormedNumber argument is not zero: (14,
        /// 3).
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public Nullable<decimal> Lottorif
        {
            get
            {
                return this._lottorif;
            }

            set
            {
                if (!object.Equals(value, this._lottorif))
                {
                    this.OnPropertyChanging("Lottorif");
                    this._lottorif = value;
                    this.OnPropertyChanged("Lottorif");
                }
            }
        }

        /// <summary>
        /// Optional, with the largest text cap here, MaxTextLength(510).
        /// </summary>
        [MaxTextLength(510)]
        [DataMember]
        public string Nota
        {
            get
            {
                return this._nota;
            }

            set
            {
                if (!object.Equals(value, this._nota))
                {
                    this.OnPropertyChanging("Nota");
                    this._nota = value;
                    this.OnPropertyChanged("Nota");
                }
            }
        }

        /// <summary>
        /// Mandatory string capped at 20 by MaxTextLength.
        /// </summary>
        [MaxTextLength(20)]
        [DataMember]
        [Mandatory]
        public string Opzione
        {
            get
            {
                return this._opzione;
            }

            set
            {
                if (!object.Equals(value, this._opzione))
                {
                    this.OnPropertyChanging("Opzione");
                    this._opzione = value;
                    this.OnPropertyChanged("Opzione");
                }
            }
        }

        /// <summary>
        /// Optional, WellFormedNumber(3, 0); the last property, matching the final entries of both
        /// constant classes.
        /// </summary>
        [WellFormedNumber(3, 0)]
        [DataMember]
        public Nullable<decimal> TipoDistinta
        {
            get
            {
                return this._tipoDistinta;
            }

            set
            {
                if (!object.Equals(value, this._tipoDistinta))
                {
                    this.OnPropertyChanging("TipoDistinta");
                    this._tipoDistinta = value;
                    this.OnPropertyChanged("TipoDistinta");
                }
            }
        }

        #endregion Properties
    }
}
