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
    [MetadataType(typeof(AppMobileFW_Validations))]
    [DataContract(IsReference=true)]
    public  class AppMobileFW : BaseEntity, IEntityWithTypedKey<AppMobileFW.AppMobileFWKey>
    {
        static AppMobileFW()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AppMobileFW), typeof(AppMobileFW_Validations)), typeof(AppMobileFW));
        }

        private string _codApp;

        private string _descr;

        private int _id;

        public AppMobileFW()
        {
        }

        /// <summary>
        /// Describes the DB columns used by the <see cref="AppMobileFW"/> class.
        /// </summary>
        public static class DatabaseInformations
        {
            
            /// <summary>
            /// Table name mapped by the <see cref="AppMobileFW"/> class.
            /// </summary>
            public const string TableName = "FW7A_APPS";
            /// <summary>
            /// Name of the column used to store the property <see cref="CodApp"/>
            /// </summary>
            public const string CodApp = "FW7A_CODAPP";
            /// <summary>
            /// Name of the column used to store the property <see cref="Descr"/>
            /// </summary>
            public const string Descr = "FW7A_DESCR";
            /// <summary>
            /// Name of the column used to store the property <see cref="Id"/>
            /// </summary>
            public const string Id = "FW7A_ID";
        }

        /// <summary>
        /// Describes the propertyes of the entity <see cref="AppMobileFW"/> class.
        /// Useful for view data binding and strong typed filter/sorting field definitions.
        /// </summary>
        public static class Informations
        {

            /// <summary>
            /// Entity name
            /// </summary>
            public const string EntityName = "AppMobileFW";
            /// <summary>
            /// Set name
            /// </summary>
            public const string EntitySetName = "AppMobileFWSet";
            /// <summary>
            /// Name of the exposed property <see cref="CodApp" />
            /// </summary>
            public const string CodApp = "CodApp";
            /// <summary>
            /// Name of the exposed property <see cref="Descr" />
            /// </summary>
            public const string Descr = "Descr";
            /// <summary>
            /// Name of the exposed property <see cref="Id" />
            /// </summary>
            public const string Id = "Id";
        }

        /// <summary>
        /// Codice applicazione mobile
        /// Column name FW7A_CODAPP
        /// </summary>
        [Mandatory]
        [MaxTextLength(50)]
        [DataMember]
        public string CodApp
        {
            get
            {
                return _codApp; 
            }
            set
            {
                if(!object.Equals(value, _codApp))
                {
                    OnPropertyChanging("CodApp");
                    _codApp = value;
                    OnPropertyChanged("CodApp");
                }
            }
        }


    

        /// <summary>
        /// Descrizione applicazione mobile
        /// Column name FW7A_DESCR
        /// </summary>
        [MaxTextLength(200)]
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
        /// Chiave interna dell'applicazione mobile
        /// Column name FW7A_ID
        /// </summary>
        [WellFormedNumber(10,0)]
        [Mandatory]
        [DataMember]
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
        /// Restituisce la chiave del record corrente
        /// Una chiave è una struttura dati che contiene le informazioni le informazioni sufficienti ed idonee per riottenere una
        /// identica copia di una istanza (attraverso uno o più chiamate ai servizi del modello)
        /// </summary>
        public AppMobileFW.AppMobileFWKey CurrentKey
        {
            get
            {
                return (AppMobileFW.AppMobileFWKey)(((IEntityWithKey)this).CurrentKey);
            }
        }

        
        
        /// <summary>
        /// Key class for <see cref="AppMobileFW"/> 
        /// </summary>
        [DataContract(IsReference=true)]
        public class AppMobileFWKey : BaseKey
        {
            private int _id;

            public AppMobileFWKey()
            {
            }

            public AppMobileFWKey(AppMobileFW currentEntity)
                : base(currentEntity)
            {
            }

            [DataMember]
            public int Id
            {
                get
                {
                    return (EntityOwner != null ? ((AppMobileFW)EntityOwner).Id : _id);
                }
                set
                {
                    _id = value;
                    if(EntityOwner != null)
                    {
                        ((AppMobileFW)EntityOwner).Id = value;
                    }
                }
            }
        }

        public override bool Equals(object obj)
        {
            if(!base.Equals(obj))
                return false;

            AppMobileFW target = (AppMobileFW)obj;
            if(!this.Id.Equals(target.Id))
                return false;

            if(!base.CustomEqualityEvaluationForAddedItems(target))
                return false;

            ICanExtendEntityEquals<AppMobileFW> customThis = this as ICanExtendEntityEquals<AppMobileFW>;
            if(customThis != null)
                return customThis.ExtendEquals(target);

            return true;
        }

        public override int GetHashCode()
        {
            int result = Id.GetHashCode();

            ICanExtendEntityEquals<AppMobileFW> customThis = this as ICanExtendEntityEquals<AppMobileFW>;
            if(customThis != null)
                return result ^ customThis.ExtendGetHashCode();

            return result;
        }

        public static bool operator ==(AppMobileFW obj, AppMobileFW other)
        {
            return (object)obj != null ? obj.Equals(other) : (object)other == null;
        }

        public static bool operator !=(AppMobileFW obj, AppMobileFW other)
        {
            return !(obj == other);
        }

        public override IEntityKey CreateKey()
        {
            return new AppMobileFW.AppMobileFWKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new AppMobileFW.AppMobileFWKey((AppMobileFW)currentEntity);
        }
    }

}
