namespace SolraDex.Alyante.FW_TabelleModulo {
    using System;
    using System.Runtime.Serialization;
    using System.ComponentModel.DataAnnotations;
    using System.Diagnostics.CodeAnalysis;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;

    /// <summary>
    /// Per gli annotation sulle classi autogenerate si veda:
    /// http://msdn.microsoft.com/en-us/library/system.componentmodel.dataannotations.metadatatypeattribute(v=VS.95).aspx
    /// </summary>
    [MetadataType(typeof(GruppoFW_Validations))]
    [DataContract(IsReference=true)]
    public  class GruppoFW : BaseEntity, IEntityWithTypedKey<GruppoFW.GruppoFWKey>
    {
        static GruppoFW()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(GruppoFW), typeof(GruppoFW_Validations)), typeof(GruppoFW));
        }

        private string _codice;

        private string _descr;

        private decimal? _dittaCg18;

        private int _id;

        private int? _idpolyedro;

        private System.Byte _tipogruppo;

        public GruppoFW()
        {
        }

        /// <summary>
        /// Describes the DB columns used by the <see cref="GruppoFW"/> class.
        /// </summary>
        public static class DatabaseInformations
        {
            
            /// <summary>
            /// Table name mapped by the <see cref="GruppoFW"/> class.
            /// </summary>
            public const string TableName = "FW06_GROUPUSR";
            /// <summary>
            /// Name of the column used to store the property <see cref="Codice"/>
            /// </summary>
            public const string Codice = "FW06_CODICE";
            /// <summary>
            /// Name of the column used to store the property <see cref="Descr"/>
            /// </summary>
            public const string Descr = "FW06_DESCR";
            /// <summary>
            /// Name of the column used to store the property <see cref="DittaCg18"/>
            /// </summary>
            public const string DittaCg18 = "FW06_DITTA_CG18";
            /// <summary>
            /// Name of the column used to store the property <see cref="Id"/>
            /// </summary>
            public const string Id = "FW06_ID";
            /// <summary>
            /// Name of the column used to store the property <see cref="Idpolyedro"/>
            /// </summary>
            public const string Idpolyedro = "FW06_IDPOLYEDRO";
            /// <summary>
            /// Name of the column used to store the property <see cref="Tipogruppo"/>
            /// </summary>
            public const string Tipogruppo = "FW06_TIPOGRUPPO";
        }

        /// <summary>
        /// Describes the propertyes of the entity <see cref="GruppoFW"/> class.
        /// Useful for view data binding and strong typed filter/sorting field definitions.
        /// </summary>
        public static class Informations
        {

            /// <summary>
            /// Entity name
            /// </summary>
            public const string EntityName = "GruppoFW";
            /// <summary>
            /// Set name
            /// </summary>
            public const string EntitySetName = "GruppoFWSet";
            /// <summary>
            /// Name of the exposed property <see cref="Codice" />
            /// </summary>
            public const string Codice = "Codice";
            /// <summary>
            /// Name of the exposed property <see cref="Descr" />
            /// </summary>
            public const string Descr = "Descr";
            /// <summary>
            /// Name of the exposed property <see cref="DittaCg18" />
            /// </summary>
            public const string DittaCg18 = "DittaCg18";
            /// <summary>
            /// Name of the exposed property <see cref="Id" />
            /// </summary>
            public const string Id = "Id";
            /// <summary>
            /// Name of the exposed property <see cref="Idpolyedro" />
            /// </summary>
            public const string Idpolyedro = "Idpolyedro";
            /// <summary>
            /// Name of the exposed property <see cref="Tipogruppo" />
            /// </summary>
            public const string Tipogruppo = "Tipogruppo";
        }

        /// <summary>
        /// Codice del Gruppo
        /// Column name FW06_CODICE
        /// </summary>
        [Mandatory]
        [MaxTextLength(10)]
        [DataMember]
        public string Codice
        {
            get
            {
                return _codice; 
            }
            set
            {
                if(!object.Equals(value, _codice))
                {
                    OnPropertyChanging("Codice");
                    _codice = value;
                    OnPropertyChanged("Codice");
                }
            }
        }


        /// <summary>
        /// Descrizione del Gruppo
        /// Column name FW06_DESCR
        /// </summary>
        [MaxTextLength(64)]
        [DataMember]
        public string Descr
        {
            get
            {
                return _descr; 
            }
            set
            {
                if(!object.Equals(value, _descr))
                {
                    OnPropertyChanging("Descr");
                    _descr = value;
                    OnPropertyChanged("Descr");
                }
            }
        }


    

        /// <summary>
        /// Ditta del Gruppo
        /// Column name FW06_DITTA_CG18
        /// </summary>
        [WellFormedNumber(5,0)]
        [DataMember]
        public decimal? DittaCg18
        {
            get
            {
                return _dittaCg18; 
            }
            set
            {
                if(!object.Equals(value, _dittaCg18))
                {
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
            }
        }


        /// <summary>
        /// Identificativo univoco del gruppo utenti
        /// Column name FW06_ID
        /// </summary>
        [WellFormedNumber(10,0)]
        [DataMember]
        [Mandatory]
        public int Id
        {
            get
            {
                return _id; 
            }
            set
            {
                if(!object.Equals(value, _id))
                {
                    OnPropertyChanging("Id");
                    _id = value;
                    OnPropertyChanged("Id");
                }
            }
        }


    

        /// <summary>
        /// Identificativo polyedro del gruppo utenti
        /// Column name FW06_IDPOLYEDRO
        /// </summary>
        [WellFormedNumber(10,0)]
        [DataMember]
        public int? Idpolyedro
        {
            get
            {
                return _idpolyedro; 
            }
            set
            {
                if(!object.Equals(value, _idpolyedro))
                {
                    OnPropertyChanging("Idpolyedro");
                    _idpolyedro = value;
                    OnPropertyChanged("Idpolyedro");
                }
            }
        }



        /// <summary>
        /// Tipo del gruppo
        /// Column name FW06_TIPOGRUPPO
        /// </summary>
        [Mandatory]
        [DataMember]
        public System.Byte Tipogruppo
        {
            get
            {
                return _tipogruppo; 
            }
            set
            {
                if(!object.Equals(value, _tipogruppo))
                {
                    OnPropertyChanging("Tipogruppo");
                    _tipogruppo = value;
                    OnPropertyChanged("Tipogruppo");
                }
            }
        }


        /// <summary>
        /// Restituisce la chiave del record corrente
        /// Una chiave è una struttura dati che contiene le informazioni le informazioni sufficienti ed idonee per riottenere una
        /// identica copia di una istanza (attraverso uno o più chiamate ai servizi del modello)
        /// </summary>
        public GruppoFW.GruppoFWKey CurrentKey
        {
            get
            {
                return (GruppoFW.GruppoFWKey)(((IEntityWithKey)this).CurrentKey);
            }
        }

        
        
        /// <summary>
        /// Key class for <see cref="GruppoFW"/> 
        /// </summary>
        [DataContract(IsReference=true)]
        public class GruppoFWKey : BaseKey
        {
            private int _id;

            public GruppoFWKey()
            {
            }

            public GruppoFWKey(GruppoFW currentEntity)
                : base(currentEntity)
            {
            }

            [DataMember]
            public int Id
            {
                get
                {
                    return (EntityOwner != null ? ((GruppoFW)EntityOwner).Id : _id);
                }
                set
                {
                    _id = value;
                    if(EntityOwner != null)
                    {
                        ((GruppoFW)EntityOwner).Id = value;
                    }
                }
            }
        }

        public override bool Equals(object obj)
        {
            if(!base.Equals(obj))
                return false;

            GruppoFW target = (GruppoFW)obj;
            if(!this.Id.Equals(target.Id))
                return false;

            if(!base.CustomEqualityEvaluationForAddedItems(target))
                return false;

            ICanExtendEntityEquals<GruppoFW> customThis = this as ICanExtendEntityEquals<GruppoFW>;
            if(customThis != null)
                return customThis.ExtendEquals(target);

            return true;
        }

        public override int GetHashCode()
        {
            int result = Id.GetHashCode();

            ICanExtendEntityEquals<GruppoFW> customThis = this as ICanExtendEntityEquals<GruppoFW>;
            if(customThis != null)
                return result ^ customThis.ExtendGetHashCode();

            return result;
        }

        public static bool operator ==(GruppoFW obj, GruppoFW other)
        {
            return (object)obj != null ? obj.Equals(other) : (object)other == null;
        }

        public static bool operator !=(GruppoFW obj, GruppoFW other)
        {
            return !(obj == other);
        }

        public override IEntityKey CreateKey()
        {
            return new GruppoFW.GruppoFWKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new GruppoFW.GruppoFWKey((GruppoFW)currentEntity);
        }
    }

}
