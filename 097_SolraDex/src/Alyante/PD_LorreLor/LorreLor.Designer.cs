using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
namespace SolraDex.Alyante.PD_LorreLor{
    [DataContract(IsReference=true)]
    [MetadataTypeAttribute(typeof(McBillMaterialPD_Validations))]
    public class McBillMaterialPD: BaseEntity, IEntityWithTypedKey<McBillMaterialPD.McBillMaterialPDKey>
    {
        static McBillMaterialPD()
        {
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McBillMaterialPD), typeof(McBillMaterialPD_Validations)), 
                typeof(McBillMaterialPD));
        }

        private decimal _azienda;
        private string _codcomponente;
        private Nullable<decimal> _codfase;
        private string _codvariante;
        private string _depimpegno;
        private string _deplegame;
        private string _documento;
        private System.Guid _identlegame;
        private decimal _numdoc;
        private string _numReg;
        private decimal _progRiga;
        private Nullable<decimal> _qtaesplosa;
        private decimal _seqcomponente;
        private string _sezdoc;
        private Nullable<decimal> _struttura;

        [DataMember]
        [WellFormedNumber(5, 0)]
        [Mandatory()]
        public decimal Azienda
        {
            get { return this._azienda; }
            set 
            {
                if((object.Equals(value, _azienda) == false))
                {
                    this.OnPropertyChanging("Azienda");
                    this._azienda = value;
                    this.OnPropertyChanged("Azienda");
                }
            }
        }

        [DataMember]
        [MaxTextLength(25)]
        [Mandatory()]
        public string Codcomponente
        {
            get { return this._codcomponente; }
            set 
            {
                if((object.Equals(value, _codcomponente) == false))
                {
                    this.OnPropertyChanging("Codcomponente");
                    this._codcomponente = value;
                    this.OnPropertyChanged("Codcomponente");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(5, 0)]
        public Nullable<decimal> Codfase
        {
            get { return this._codfase; }
            set 
            {
                if((object.Equals(value, _codfase) == false))
                {
                    this.OnPropertyChanging("Codfase");
                    this._codfase = value;
                    this.OnPropertyChanged("Codfase");
                }
            }
        }

        [DataMember]
        [MaxTextLength(20)]
        [Mandatory()]
        public string Codvariante
        {
            get { return this._codvariante; }
            set 
            {
                if((object.Equals(value, _codvariante) == false))
                {
                    this.OnPropertyChanging("Codvariante");
                    this._codvariante = value;
                    this.OnPropertyChanged("Codvariante");
                }
            }
        }

        [DataMember]
        [MaxTextLength(2)]
        public string Depimpegno
        {
            get { return this._depimpegno; }
            set 
            {
                if((object.Equals(value, _depimpegno) == false))
                {
                    this.OnPropertyChanging("Depimpegno");
                    this._depimpegno = value;
                    this.OnPropertyChanged("Depimpegno");
                }
            }
        }

        [DataMember]
        [MaxTextLength(2)]
        public string Deplegame
        {
            get { return this._deplegame; }
            set 
            {
                if((object.Equals(value, _deplegame) == false))
                {
                    this.OnPropertyChanging("Deplegame");
                    this._deplegame = value;
                    this.OnPropertyChanged("Deplegame");
                }
            }
        }

        [DataMember]
        [MaxTextLength(14)]
        [Mandatory()]
        public string Documento
        {
            get { return this._documento; }
            set 
            {
                if((object.Equals(value, _documento) == false))
                {
                    this.OnPropertyChanging("Documento");
                    this._documento = value;
                    this.OnPropertyChanged("Documento");
                }
            }
        }

        [DataMember]
        [Mandatory()]
        public System.Guid Identlegame
        {
            get { return this._identlegame; }
            set 
            {
                if((object.Equals(value, _identlegame) == false))
                {
                    this.OnPropertyChanging("Identlegame");
                    this._identlegame = value;
                    this.OnPropertyChanged("Identlegame");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(7, 0)]
        [Mandatory()]
        public decimal Numdoc
        {
            get { return this._numdoc; }
            set 
            {
                if((object.Equals(value, _numdoc) == false))
                {
                    this.OnPropertyChanging("Numdoc");
                    this._numdoc = value;
                    this.OnPropertyChanged("Numdoc");
                }
            }
        }

        [DataMember]
        [MaxTextLength(12)]
        [Mandatory()]
        public string NumReg
        {
            get { return this._numReg; }
            set 
            {
                if((object.Equals(value, _numReg) == false))
                {
                    this.OnPropertyChanging("NumReg");
                    this._numReg = value;
                    this.OnPropertyChanged("NumReg");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(6, 0)]
        [Mandatory()]
        public decimal ProgRiga
        {
            get { return this._progRiga; }
            set 
            {
                if((object.Equals(value, _progRiga) == false))
                {
                    this.OnPropertyChanging("ProgRiga");
                    this._progRiga = value;
                    this.OnPropertyChanged("ProgRiga");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(14, 3)]
        public Nullable<decimal> Qtaesplosa
        {
            get { return this._qtaesplosa; }
            set 
            {
                if((object.Equals(value, _qtaesplosa) == false))
                {
                    this.OnPropertyChanging("Qtaesplosa");
                    this._qtaesplosa = value;
                    this.OnPropertyChanged("Qtaesplosa");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(5, 0)]
        [Mandatory()]
        public decimal Seqcomponente
        {
            get { return this._seqcomponente; }
            set 
            {
                if((object.Equals(value, _seqcomponente) == false))
                {
                    this.OnPropertyChanging("Seqcomponente");
                    this._seqcomponente = value;
                    this.OnPropertyChanged("Seqcomponente");
                }
            }
        }

        [DataMember]
        [MaxTextLength(2)]
        [Mandatory()]
        public string Sezdoc
        {
            get { return this._sezdoc; }
            set 
            {
                if((object.Equals(value, _sezdoc) == false))
                {
                    this.OnPropertyChanging("Sezdoc");
                    this._sezdoc = value;
                    this.OnPropertyChanged("Sezdoc");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(18, 0)]
        public Nullable<decimal> Struttura
        {
            get { return this._struttura; }
            set 
            {
                if((object.Equals(value, _struttura) == false))
                {
                    this.OnPropertyChanging("Struttura");
                    this._struttura = value;
                    this.OnPropertyChanged("Struttura");
                }
            }
        }

        #region IEntityWithPKey Members


        public McBillMaterialPD.McBillMaterialPDKey CurrentKey
        {
            get
            {
                return (McBillMaterialPD.McBillMaterialPDKey)((IEntityWithKey)(this)).CurrentKey;
            }
        }

        #endregion


        #region CreateKey methods

        /// <summary>
        /// Factory method for EntityKey
        /// </summary>
        /// <returns>The new EntityKey</returns>
        public override IEntityKey CreateKey()
        {
            return new McBillMaterialPDKey();
        }

        /// <summary>
        /// Factory method for EntityKey
        /// </summary>
        /// <param name="currentEntity">Current Entity</param>
        /// <returns>The new EntityKey</returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new McBillMaterialPDKey((McBillMaterialPD)currentEntity);
        }

        #endregion
        #region Key Class

        [DataContract(IsReference=true)]
        public class McBillMaterialPDKey : BaseKey
        {
            /// <summary>
            /// Default constructor
            /// </summary>
            public McBillMaterialPDKey()
                : base()
            {}
            
            /// <summary>
            /// Constructor from an Entity
            /// </summary>
            /// <param name="currentEntity">Current Entity</param>
            public McBillMaterialPDKey(McBillMaterialPD currentEntity)
                : base(currentEntity)
            {}
        }
        #endregion
        
        #region Metadata
        /// <summary>
        /// Database informations
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "PLVW_DISBA_INPROD";
                    public const string Azienda = "Azienda";
        public const string Codcomponente = "Codice_componente";
        public const string Codfase = "Codice_fase";
        public const string Codvariante = "Codice_variante";
        public const string Depimpegno = "Deposito_impegno";
        public const string Deplegame = "Deposito_legame";
        public const string Documento = "Codice_documento";
        public const string Identlegame = "Identificativo_legame";
        public const string Numdoc = "Numero_documento";
        public const string NumReg = "Numero_registrazione";
        public const string ProgRiga = "Progressivo_riga";
        public const string Qtaesplosa = "QtaEsplosa";
        public const string Seqcomponente = "Sequenza_componente";
        public const string Sezdoc = "Sezionale_documento";
        public const string Struttura = "Identificativo_struttura";

        }

        /// <summary>
        /// Name&types informations
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "McBillMaterialPD";

            public const string EntitySetName = "McBillMaterialPDSet";
            public const string Azienda = "Azienda";
        public const string Codcomponente = "Codcomponente";
        public const string Codfase = "Codfase";
        public const string Codvariante = "Codvariante";
        public const string Depimpegno = "Depimpegno";
        public const string Deplegame = "Deplegame";
        public const string Documento = "Documento";
        public const string Identlegame = "Identlegame";
        public const string Numdoc = "Numdoc";
        public const string NumReg = "NumReg";
        public const string ProgRiga = "ProgRiga";
        public const string Qtaesplosa = "Qtaesplosa";
        public const string Seqcomponente = "Seqcomponente";
        public const string Sezdoc = "Sezdoc";
        public const string Struttura = "Struttura";

        }
        #endregion
    }

    #region McBillMaterialPDSet

    [DataContract]
    public class McBillMaterialPDSet : SolraDex.AlyCE.DomainModel.EntityCollection<McBillMaterialPD>
    {
        
        public McBillMaterialPDSet()
            : base()
        {
        }

        /// <param name="list">Entity's list</param>
        public McBillMaterialPDSet(List<McBillMaterialPD> list)
            : base(list)
        {
        }

        /// <param name="entity">Current Entity</param>
        public McBillMaterialPDSet(BaseEntity entity)
            : base(entity)
        {
        }
        
    }
    #endregion
    #region McBillMaterialPD_Validations

        public class McBillMaterialPD_Validations
    {
    }
        #endregion
    [DataContract(IsReference=true)]
    [MetadataTypeAttribute(typeof(McDepartmentPD_Validations))]
    public class McDepartmentPD: BaseEntity, IEntityWithTypedKey<McDepartmentPD.McDepartmentPDKey>
    {
        static McDepartmentPD()
        {
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McDepartmentPD), typeof(McDepartmentPD_Validations)), 
                typeof(McDepartmentPD));
        }

        private decimal _azienda;
        private string _descrizione;
        private string _reparto;
        private int _valenza;

        [DataMember]
        [WellFormedNumber(5, 0)]
        [Mandatory()]
        public decimal Azienda
        {
            get { return this._azienda; }
            internal set 
            {
                if((object.Equals(value, _azienda) == false))
                {
                    this.OnPropertyChanging("Azienda");
                    this._azienda = value;
                    this.OnPropertyChanged("Azienda");
                }
            }
        }

        [DataMember]
        [MaxTextLength(40)]
        public string Descrizione
        {
            get { return this._descrizione; }
            internal set 
            {
                if((object.Equals(value, _descrizione) == false))
                {
                    this.OnPropertyChanging("Descrizione");
                    this._descrizione = value;
                    this.OnPropertyChanged("Descrizione");
                }
            }
        }

        [DataMember]
        [MaxTextLength(5)]
        [Mandatory()]
        public string Reparto
        {
            get { return this._reparto; }
            internal set 
            {
                if((object.Equals(value, _reparto) == false))
                {
                    this.OnPropertyChanging("Reparto");
                    this._reparto = value;
                    this.OnPropertyChanged("Reparto");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(10, 0)]
        [Mandatory()]
        public int Valenza
        {
            get { return this._valenza; }
            internal set 
            {
                if((object.Equals(value, _valenza) == false))
                {
                    this.OnPropertyChanging("Valenza");
                    this._valenza = value;
                    this.OnPropertyChanged("Valenza");
                }
            }
        }

        #region IEntityWithPKey Members


        public McDepartmentPD.McDepartmentPDKey CurrentKey
        {
            get
            {
                return (McDepartmentPD.McDepartmentPDKey)((IEntityWithKey)(this)).CurrentKey;
            }
        }

        #endregion


        #region CreateKey methods

        /// <summary>
        /// Factory method for EntityKey
        /// </summary>
        /// <returns>The new EntityKey</returns>
        public override IEntityKey CreateKey()
        {
            return new McDepartmentPDKey();
        }

        /// <summary>
        /// Factory method for EntityKey
        /// </summary>
        /// <param name="currentEntity">Current Entity</param>
        /// <returns>The new EntityKey</returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new McDepartmentPDKey((McDepartmentPD)currentEntity);
        }

        #endregion
        #region Key Class

        [DataContract(IsReference=true)]
        public class McDepartmentPDKey : BaseKey
        {
            /// <summary>
            /// Default constructor
            /// </summary>
            public McDepartmentPDKey()
                : base()
            {}
            
            /// <summary>
            /// Constructor from an Entity
            /// </summary>
            /// <param name="currentEntity">Current Entity</param>
            public McDepartmentPDKey(McDepartmentPD currentEntity)
                : base(currentEntity)
            {}
        }
        #endregion
        
        #region Metadata
        /// <summary>
        /// Database informations
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "PLVW_REPARTI";
                    public const string Azienda = "Azienda";
        public const string Descrizione = "Descrizione_reparto";
        public const string Reparto = "Codice_reparto";
        public const string Valenza = "Valenza";

        }

        /// <summary>
        /// Name&types informations
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "McDepartmentPD";

            public const string EntitySetName = "McDepartmentPDSet";
            public const string Azienda = "Azienda";
        public const string Descrizione = "Descrizione";
        public const string Reparto = "Reparto";
        public const string Valenza = "Valenza";

        }
        #endregion
    }

    #region McDepartmentPDSet

    [DataContract]
    public class McDepartmentPDSet : SolraDex.AlyCE.DomainModel.EntityCollection<McDepartmentPD>
    {
        
        public McDepartmentPDSet()
            : base()
        {
        }

        /// <param name="list">Entity's list</param>
        public McDepartmentPDSet(List<McDepartmentPD> list)
            : base(list)
        {
        }

        /// <param name="entity">Current Entity</param>
        public McDepartmentPDSet(BaseEntity entity)
            : base(entity)
        {
        }
        
    }
    #endregion
    #region McDepartmentPD_Validations

        public class McDepartmentPD_Validations
    {
    }
        #endregion
    [DataContract(IsReference=true)]
    [MetadataTypeAttribute(typeof(McItemPD_Validations))]
    public class McItemPD: BaseEntity, IEntityWithTypedKey<McItemPD.McItemPDKey>
    {
        static McItemPD()
        {
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McItemPD), typeof(McItemPD_Validations)), 
                typeof(McItemPD));
        }

        private string _articolo;
        private decimal _azienda;
        private string _deposito;
        private string _descrizione;
        private Nullable<decimal> _qtaMovimentazione;
        private Nullable<int> _tipoProdotto;
        private decimal _tracciabileLotti;
        private decimal _tracciabileSernum;
        private string _um;
        private byte _umPrincipale;
        private string _variante;

        [DataMember]
        [MaxTextLength(25)]
        [Mandatory()]
        public string Articolo
        {
            get { return this._articolo; }
            internal set 
            {
                if((object.Equals(value, _articolo) == false))
                {
                    this.OnPropertyChanging("Articolo");
                    this._articolo = value;
                    this.OnPropertyChanged("Articolo");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(5, 0)]
        [Mandatory()]
        public decimal Azienda
        {
            get { return this._azienda; }
            internal set 
            {
                if((object.Equals(value, _azienda) == false))
                {
                    this.OnPropertyChanging("Azienda");
                    this._azienda = value;
                    this.OnPropertyChanged("Azienda");
                }
            }
        }

        [DataMember]
        [MaxTextLength(2)]
        public string Deposito
        {
            get { return this._deposito; }
            internal set 
            {
                if((object.Equals(value, _deposito) == false))
                {
                    this.OnPropertyChanging("Deposito");
                    this._deposito = value;
                    this.OnPropertyChanged("Deposito");
                }
            }
        }

        [DataMember]
        [MaxTextLength(72)]
        public string Descrizione
        {
            get { return this._descrizione; }
            internal set 
            {
                if((object.Equals(value, _descrizione) == false))
                {
                    this.OnPropertyChanging("Descrizione");
                    this._descrizione = value;
                    this.OnPropertyChanged("Descrizione");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(9, 3)]
        public Nullable<decimal> QtaMovimentazione
        {
            get { return this._qtaMovimentazione; }
            internal set 
            {
                if((object.Equals(value, _qtaMovimentazione) == false))
                {
                    this.OnPropertyChanging("QtaMovimentazione");
                    this._qtaMovimentazione = value;
                    this.OnPropertyChanged("QtaMovimentazione");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(10, 0)]
        public Nullable<int> TipoProdotto
        {
            get { return this._tipoProdotto; }
            internal set 
            {
                if((object.Equals(value, _tipoProdotto) == false))
                {
                    this.OnPropertyChanging("TipoProdotto");
                    this._tipoProdotto = value;
                    this.OnPropertyChanged("TipoProdotto");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(1, 0)]
        [Mandatory()]
        public decimal TracciabileLotti
        {
            get { return this._tracciabileLotti; }
            internal set 
            {
                if((object.Equals(value, _tracciabileLotti) == false))
                {
                    this.OnPropertyChanging("TracciabileLotti");
                    this._tracciabileLotti = value;
                    this.OnPropertyChanged("TracciabileLotti");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(1, 0)]
        [Mandatory()]
        public decimal TracciabileSernum
        {
            get { return this._tracciabileSernum; }
            internal set 
            {
                if((object.Equals(value, _tracciabileSernum) == false))
                {
                    this.OnPropertyChanging("TracciabileSernum");
                    this._tracciabileSernum = value;
                    this.OnPropertyChanged("TracciabileSernum");
                }
            }
        }

        [DataMember]
        [MaxTextLength(3)]
        [Mandatory()]
        public string Um
        {
            get { return this._um; }
            internal set 
            {
                if((object.Equals(value, _um) == false))
                {
                    this.OnPropertyChanging("Um");
                    this._um = value;
                    this.OnPropertyChanged("Um");
                }
            }
        }

        [DataMember]
        [Mandatory()]
        public byte UmPrincipale
        {
            get { return this._umPrincipale; }
            internal set 
            {
                if((object.Equals(value, _umPrincipale) == false))
                {
                    this.OnPropertyChanging("UmPrincipale");
                    this._umPrincipale = value;
                    this.OnPropertyChanged("UmPrincipale");
                }
            }
        }

        [DataMember]
        [MaxTextLength(20)]
        [Mandatory()]
        public string Variante
        {
            get { return this._variante; }
            internal set 
            {
                if((object.Equals(value, _variante) == false))
                {
                    this.OnPropertyChanging("Variante");
                    this._variante = value;
                    this.OnPropertyChanged("Variante");
                }
            }
        }

        #region IEntityWithPKey Members


        public McItemPD.McItemPDKey CurrentKey
        {
            get
            {
                return (McItemPD.McItemPDKey)((IEntityWithKey)(this)).CurrentKey;
            }
        }

        #endregion


        #region CreateKey methods

        /// <summary>
        /// Factory method for EntityKey
        /// </summary>
        /// <returns>The new EntityKey</returns>
        public override IEntityKey CreateKey()
        {
            return new McItemPDKey();
        }

        /// <summary>
        /// Factory method for EntityKey
        /// </summary>
        /// <param name="currentEntity">Current Entity</param>
        /// <returns>The new EntityKey</returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new McItemPDKey((McItemPD)currentEntity);
        }

        #endregion
        #region Key Class

        [DataContract(IsReference=true)]
        public class McItemPDKey : BaseKey
        {
            /// <summary>
            /// Default constructor
            /// </summary>
            public McItemPDKey()
                : base()
            {}
            
            /// <summary>
            /// Constructor from an Entity
            /// </summary>
            /// <param name="currentEntity">Current Entity</param>
            public McItemPDKey(McItemPD currentEntity)
                : base(currentEntity)
            {}
        }
        #endregion
        
        #region Metadata
        /// <summary>
        /// Database informations
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "PLVW_ARTICOLI";
                    public const string Articolo = "Codice_articolo";
        public const string Azienda = "Azienda";
        public const string Deposito = "Codice_deposito";
        public const string Descrizione = "Descrizione";
        public const string QtaMovimentazione = "Qta_movimentazione";
        public const string TipoProdotto = "Tipo_prodotto";
        public const string TracciabileLotti = "Tracciabile_lotti";
        public const string TracciabileSernum = "Tracciabile_sernum";
        public const string Um = "Um";
        public const string UmPrincipale = "Tipo_Um_principale";
        public const string Variante = "Codice_variante";

        }

        /// <summary>
        /// Name&types informations
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "McItemPD";

            public const string EntitySetName = "McItemPDSet";
            public const string Articolo = "Articolo";
        public const string Azienda = "Azienda";
        public const string Deposito = "Deposito";
        public const string Descrizione = "Descrizione";
        public const string QtaMovimentazione = "QtaMovimentazione";
        public const string TipoProdotto = "TipoProdotto";
        public const string TracciabileLotti = "TracciabileLotti";
        public const string TracciabileSernum = "TracciabileSernum";
        public const string Um = "Um";
        public const string UmPrincipale = "UmPrincipale";
        public const string Variante = "Variante";

        }
        #endregion
    }

    #region McItemPDSet

    [DataContract]
    public class McItemPDSet : SolraDex.AlyCE.DomainModel.EntityCollection<McItemPD>
    {
        
        public McItemPDSet()
            : base()
        {
        }

        /// <param name="list">Entity's list</param>
        public McItemPDSet(List<McItemPD> list)
            : base(list)
        {
        }

        /// <param name="entity">Current Entity</param>
        public McItemPDSet(BaseEntity entity)
            : base(entity)
        {
        }
        
    }
    #endregion
    #region McItemPD_Validations

        public class McItemPD_Validations
    {
    }
        #endregion
}
