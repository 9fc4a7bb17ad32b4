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
    [MetadataType(typeof(AssociazioneGruppoUtenteFW_Validations))]
    [DataContract(IsReference=true)]
    public  class AssociazioneGruppoUtenteFW : BaseEntity, IEntityWithTypedKey<AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey>
    {
        static AssociazioneGruppoUtenteFW()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AssociazioneGruppoUtenteFW), typeof(AssociazioneGruppoUtenteFW_Validations)), typeof(AssociazioneGruppoUtenteFW));
        }

        private System.Byte _flgPref;

        private int _id;

        private int _idFw06;

        private int _idFw07;

        private GruppoFW _gruppoFW;

        private UtenteFW _utenteFW;

        public AssociazioneGruppoUtenteFW()
        {
        }

        /// <summary>
        /// Describes the DB columns used by the <see cref="AssociazioneGruppoUtenteFW"/> class.
        /// </summary>
        public static class DatabaseInformations
        {
            
            /// <summary>
            /// Table name mapped by the <see cref="AssociazioneGruppoUtenteFW"/> class.
            /// </summary>
            public const string TableName = "FW00_GRPUSRASSOC";
            /// <summary>
            /// Name of the column used to store the property <see cref="FlgPref"/>
            /// </summary>
            public const string FlgPref = "FW00_FLGPREF";
            /// <summary>
            /// Name of the column used to store the property <see cref="Id"/>
            /// </summary>
            public const string Id = "FW00_ID";
            /// <summary>
            /// Name of the column used to store the property <see cref="IdFw06"/>
            /// </summary>
            public const string IdFw06 = "FW00_ID_FW06";
            /// <summary>
            /// Name of the column used to store the property <see cref="IdFw07"/>
            /// </summary>
            public const string IdFw07 = "FW00_ID_FW07";
        }

        /// <summary>
        /// Describes the propertyes of the entity <see cref="AssociazioneGruppoUtenteFW"/> class.
        /// Useful for view data binding and strong typed filter/sorting field definitions.
        /// </summary>
        public static class Informations
        {

            /// <summary>
            /// Entity name
            /// </summary>
            public const string EntityName = "AssociazioneGruppoUtenteFW";
            /// <summary>
            /// Set name
            /// </summary>
            public const string EntitySetName = "AssociazioneGruppoUtenteFWSet";
            /// <summary>
            /// Name of the exposed property <see cref="FlgPref" />
            /// </summary>
            public const string FlgPref = "FlgPref";
            /// <summary>
            /// Name of the exposed property <see cref="Id" />
            /// </summary>
            public const string Id = "Id";
            /// <summary>
            /// Name of the exposed property <see cref="IdFw06" />
            /// </summary>
            public const string IdFw06 = "IdFw06";
            /// <summary>
            /// Name of the exposed property <see cref="IdFw07" />
            /// </summary>
            public const string IdFw07 = "IdFw07";

            //External relations names
            public const string GruppoFW = "GruppoFW";
            public const string UtenteFW = "UtenteFW";
        }

        /// <summary>
        /// Flag indica autorizzato se applicare l'applicazione mobile per il gruppo o per l'utente
        /// Column name FW00_FLGPREF
        /// </summary>
        [Mandatory]
        [Flag]
        [DataMember]
        public System.Byte FlgPref
        {
            get
            {
                return _flgPref; 
            }
            set
            {
                if(!object.Equals(value, _flgPref))
                {
                    OnPropertyChanging("FlgPref");
                    _flgPref = value;
                    OnPropertyChanged("FlgPref");
                }
            }
        }


        /// <summary>
        /// Chiave univoca dell'associazione gruppo utente
        /// Column name FW00_ID
        /// </summary>
        [Mandatory]
        [WellFormedNumber(10,0)]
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
        /// idGruppo
        /// Column name FW00_ID_FW06
        /// </summary>
        [Mandatory]
        [WellFormedNumber(10,0)]
        [DataMember]
        internal int IdFw06
        {
            get
            {
                return _idFw06; 
            }
            private set
            {
                if(!object.Equals(value, _idFw06))
                {
                    OnPropertyChanging("IdFw06");
                    _idFw06 = value;
                    OnPropertyChanged("IdFw06");
                }
            }
        }


        /// <summary>
        /// idUtente
        /// Column name FW00_ID_FW07
        /// </summary>
        [Mandatory]
        [WellFormedNumber(10,0)]
        [DataMember]
        internal int IdFw07
        {
            get
            {
                return _idFw07; 
            }
            private set
            {
                if(!object.Equals(value, _idFw07))
                {
                    OnPropertyChanging("IdFw07");
                    _idFw07 = value;
                    OnPropertyChanged("IdFw07");
                }
            }
        }


        /// <summary>
        /// Restituisce la chiave del record corrente
        /// Una chiave è una struttura dati che contiene le informazioni le informazioni sufficienti ed idonee per riottenere una
        /// identica copia di una istanza (attraverso uno o più chiamate ai servizi del modello)
        /// </summary>
        public AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey CurrentKey
        {
            get
            {
                return (AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey)(((IEntityWithKey)this).CurrentKey);
            }
        }

        
        
        /// <summary>
        /// FK. Relazione al gruppoFW
        /// Column name AssociazioneGruppoUtenteFW.IdFw06
        /// </summary>
        [Mandatory]
        [ExternalRelation()]
        [DataMember]
        public GruppoFW GruppoFW
        {
            get
            {
                return _gruppoFW;
            }
            set
            {
                if(!object.Equals(value, _gruppoFW))
                {
                    OnPropertyChanging("GruppoFW");     
                    _gruppoFW = value;
                    if(value != null)
                    {
                        this.IdFw06 = (int)this.GruppoFW.GetPropertyValue("Id");
                    }
                    else
                    {
                        this.IdFw06 = 0;
                    }
                    OnPropertyChanged("GruppoFW");     
                    }
            }
        }
        
        
        
        /// <summary>
        /// FK. Relazione all'Utente
        /// Column name AssociazioneGruppoUtenteFW.IdFw07
        /// </summary>
        [Mandatory]
        [ExternalRelation()]
        [DataMember]
        public UtenteFW UtenteFW
        {
            get
            {
                return _utenteFW;
            }
            set
            {
                if(!object.Equals(value, _utenteFW))
                {
                    OnPropertyChanging("UtenteFW");     
                    _utenteFW = value;
                    if(value != null)
                    {
                        this.IdFw07 = (int)this.UtenteFW.GetPropertyValue("Id");
                    }
                    else
                    {
                        this.IdFw07 = 0;
                    }
                    OnPropertyChanged("UtenteFW");     
                    }
            }
        }
        
        
        /// <summary>
        /// Imposta la relazione <see cref="GruppoFW" /> a partire da una chiave.
        /// </summary>
        public void SetExternal_GruppoFW_FromKey(GruppoFW.GruppoFWKey externalKey)
        {
            base.LoadExternal("GruppoFW",externalKey);
        }


        /// <summary>
        /// Imposta la relazione <see cref="UtenteFW" /> a partire da una chiave.
        /// </summary>
        public void SetExternal_UtenteFW_FromKey(UtenteFW.UtenteFWKey externalKey)
        {
            base.LoadExternal("UtenteFW",externalKey);
        }


        /// <summary>
        /// Key class for <see cref="AssociazioneGruppoUtenteFW"/> 
        /// </summary>
        [DataContract(IsReference=true)]
        public class AssociazioneGruppoUtenteFWKey : BaseKey
        {
            private int _id;

            public AssociazioneGruppoUtenteFWKey()
            {
            }

            public AssociazioneGruppoUtenteFWKey(AssociazioneGruppoUtenteFW currentEntity)
                : base(currentEntity)
            {
            }

            [DataMember]
            public int Id
            {
                get
                {
                    return (EntityOwner != null ? ((AssociazioneGruppoUtenteFW)EntityOwner).Id : _id);
                }
                set
                {
                    _id = value;
                    if(EntityOwner != null)
                    {
                        ((AssociazioneGruppoUtenteFW)EntityOwner).Id = value;
                    }
                }
            }
        }

        public override bool Equals(object obj)
        {
            if(!base.Equals(obj))
                return false;

            AssociazioneGruppoUtenteFW target = (AssociazioneGruppoUtenteFW)obj;
            if(!this.Id.Equals(target.Id))
                return false;

            if(!base.CustomEqualityEvaluationForAddedItems(target))
                return false;

            ICanExtendEntityEquals<AssociazioneGruppoUtenteFW> customThis = this as ICanExtendEntityEquals<AssociazioneGruppoUtenteFW>;
            if(customThis != null)
                return customThis.ExtendEquals(target);

            return true;
        }

        public override int GetHashCode()
        {
            int result = Id.GetHashCode();

            ICanExtendEntityEquals<AssociazioneGruppoUtenteFW> customThis = this as ICanExtendEntityEquals<AssociazioneGruppoUtenteFW>;
            if(customThis != null)
                return result ^ customThis.ExtendGetHashCode();

            return result;
        }

        public static bool operator ==(AssociazioneGruppoUtenteFW obj, AssociazioneGruppoUtenteFW other)
        {
            return (object)obj != null ? obj.Equals(other) : (object)other == null;
        }

        public static bool operator !=(AssociazioneGruppoUtenteFW obj, AssociazioneGruppoUtenteFW other)
        {
            return !(obj == other);
        }

        public override IEntityKey CreateKey()
        {
            return new AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey((AssociazioneGruppoUtenteFW)currentEntity);
        }
    }

}
