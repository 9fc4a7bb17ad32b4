/*
 * Defines the AttivitaGeneralePD entity, whose key is the pair Codiceatt and DittaCg18, along with
 * its nested key class and constant tables of column and field names. Property setters raise
 * change notifications only when the value actually differs. Assigning Descr also forwards the
 * text to the DescrizioniLingua child collection through DescrizioniLinguaPDHelper. Equality,
 * hashing and the key class all rest on the same two key fields. The nested key can either hold
 * its own values or read and write through to the entity that owns it.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.CO_Extendibility.Interfaces;
using SolraDex.Alyante.CO_TabelleModulo.Validations;




namespace SolraDex.Alyante.PD_TabelleModulo
{
    [DataContract(IsReference = true)]
    [MetadataType(typeof(AttivitaGeneralePD_Validations))]
    public class AttivitaGeneralePD : BaseEntity, IEntityWithTypedKey<AttivitaGeneralePD.AttivitaGeneralePDKey>
    {
        #region Constructors

        /// <summary>
        /// Called from the Descr setter after the field is stored and before OnPropertyChanged. It
        /// passes the Idprov value current at that moment, so the value in effect when Descr is
        /// assigned is the one handed to the helper.
        /// </summary>
        private void PostSet_Descr(System.String value)
        {
          DescrizioniLinguaPDHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
        }

        static AttivitaGeneralePD()
        {
            // Registers AttivitaGeneralePD_Validations as an associated metadata type with
            // TypeDescriptor. Code that reads attributes through TypeDescriptor then also sees the
            // attributes declared on that class, not only those written here.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttivitaGeneralePD), typeof(AttivitaGeneralePD_Validations)), typeof(AttivitaGeneralePD));
        }

        public AttivitaGeneralePD()
        {
            // Sets the backing field directly, so no change notification is raised while the
            // entity is being built. The number is fixed for every instance and is later passed to
            // the description helper.
            _idEntityWithDescriptions = 3201;
                      // Goes through the internal setter. Since the field starts as null, no old
                      // collection is removed; the new set is registered with
                      // AddChildrenCollection and change notifications are raised.
                      DescrizioniLingua = new DescrizioneLinguaPDSet(this);
        }

        #endregion

        #region Private fields

        private string _codCostoPd05;
        private string _codiceatt;
        private string _descr;
        private decimal _dittaCg18;
        private Int32? _idEntityWithDescriptions;
        private decimal? _idmediaCg99;
        private int _idprov;
        private DescrizioneLinguaPDSet _descrizioniLingua;
      
        #endregion

        #region Public properties

        [DataMember]
        [MaxTextLength(10)]
        public string CodCostoPd05
        {
            get
            {
                return _codCostoPd05;
            }
            set
            {
                // The comparison boxes both values and uses object.Equals, so a value equal to the
                // stored one is ignored without any notification. This pattern is repeated in
                // every setter below.
                if (!object.Equals(value, _codCostoPd05))
                {
                    OnPropertyChanging("CodCostoPd05");
                    _codCostoPd05 = value;
                    OnPropertyChanged("CodCostoPd05");
                }
            }
        }

        [DataMember]
        [MaxTextLength(25)]
        [Mandatory]
        public string Codiceatt
        {
            get
            {
                return _codiceatt;
            }
            set
            {
                if (!object.Equals(value, _codiceatt))
                {
                    OnPropertyChanging("Codiceatt");
                    _codiceatt = value;
                    OnPropertyChanged("Codiceatt");
                }
            }
        }

        [DataMember]
        [MaxTextLength(250)]
        public string Descr
        {
            get
            {
                return _descr;
            }
            set
            {
                // Descr is the only property with a post-set step. When the text is unchanged,
                // PostSet_Descr is skipped too, so the description collection is not touched
                // again.
                if (!object.Equals(value, _descr))
                {
                    OnPropertyChanging("Descr");
                    _descr = value;
                    PostSet_Descr(value);
                    OnPropertyChanged("Descr");
                }
            }
        }

        [DataMember]
        [Mandatory]
        [WellFormedNumber(5,0)]
        public decimal DittaCg18
        {
            get
            {
                return _dittaCg18;
            }
            set
            {
                // Decimal equality ignores scale. For example, assigning 5.00 when 5 is stored
                // counts as equal, so no notification fires and the stored 5 keeps its original
                // scale.
                if (!object.Equals(value, _dittaCg18))
                {
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
            }
        }

        [DataMember]
        public Int32? IdEntityWithDescriptions
        {
            get
            {
                return _idEntityWithDescriptions;
            }
            // The setter is private, so outside code can only read the value that the constructor
            // assigns.
            private set
            {
                if (!object.Equals(value, _idEntityWithDescriptions))
                {
                    OnPropertyChanging("IdEntityWithDescriptions");
                    _idEntityWithDescriptions = value;
                    OnPropertyChanged("IdEntityWithDescriptions");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(12,0)]
        public decimal? IdmediaCg99
        {
            get
            {
                return _idmediaCg99;
            }
            set
            {
                if (!object.Equals(value, _idmediaCg99))
                {
                    OnPropertyChanging("IdmediaCg99");
                    _idmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        [DataMember]
        [Mandatory]
        [WellFormedNumber(10,0)]
        public int Idprov
        {
            get
            {
                return _idprov;
            }
            set
            {
                // Idprov is read by PostSet_Descr at the time Descr is assigned. Changing it
                // afterwards does not re-run that call.
                if (!object.Equals(value, _idprov))
                {
                    OnPropertyChanging("Idprov");
                    _idprov = value;
                    OnPropertyChanged("Idprov");
                }
            }
        }
        #endregion

        #region Foreign entities

        public AttivitaGeneralePDKey CurrentKey
        {
            get
            {
                // Casts the untyped key from the explicit IEntityWithKey implementation to the
                // nested key type, so callers get typed access to Codiceatt and DittaCg18.
                return (AttivitaGeneralePDKey) ((IEntityWithKey)this).CurrentKey;
            }
        }

        /// <summary>
        /// <para>Entità di tipo DescrizioneLingua in relazione Multipla</para>
        /// <para>Cardinalità: 0/n</para>
        /// </summary>
        [DataMember]
        [InternalMultipleRelation]
        public DescrizioneLinguaPDSet DescrizioniLingua
        {
            get
            {
                // The getter creates the set on demand and registers it as a child collection if
                // the field is still null. After construction it normally already holds the set
                // created in the constructor.
                if (_descrizioniLingua == null)
                {
                    _descrizioniLingua = new DescrizioneLinguaPDSet(this);
                    AddChildrenCollection(_descrizioniLingua);
                }
                return _descrizioniLingua;
            }
            internal set
            {
                if (!object.Equals(value, _descrizioniLingua))
                {
                    OnPropertyChanging("DescrizioniLingua");

                    // Detaches the old collection before attaching the new one, so only the
                    // current set stays registered as a child. The new value is registered even if
                    // it is null.
                    if (_descrizioniLingua != null)
                    {
                         RemoveChildrenCollection(_descrizioniLingua);
                    }

                    _descrizioniLingua = value;

                    AddChildrenCollection(_descrizioniLingua);

                    OnPropertyChanged("DescrizioniLingua");
                }
            }
        }
        #endregion

        #region Equality/Key methods

        public override bool Equals(object obj)
        {
            // base.Equals decides first; when it returns false, no key field is compared. Once it
            // accepts obj, the cast below assumes obj is an AttivitaGeneralePD.
            if (!base.Equals(obj))
                return false;
            
            var ent = (AttivitaGeneralePD)obj;

            // Compares the two key fields. Two instances with the same Codiceatt and DittaCg18
            // pass this step even if Descr or the other fields differ.
            if (!object.Equals(Codiceatt, ent.Codiceatt)||!object.Equals(DittaCg18, ent.DittaCg18))
                return false;
            // Even when the key fields match, this base-class hook can still reject equality.
            if (!CustomEqualityEvaluationForAddedItems(ent))
                return false;

            // A subclass can implement ICanExtendEntityEquals to add its own comparison. Without
            // it, matching keys are enough.
            var canExtend = this as ICanExtendEntityEquals<AttivitaGeneralePD>;
            if (canExtend == null)
                return true;
            return canExtend.ExtendEquals(ent);
        }

        public override int GetHashCode()
        {
            // XORs the hash of Codiceatt (0 when null) with the hash of DittaCg18. This way
            // entities that are equal on the key fields produce the same base hash. Because
            // decimal hashing ignores scale, 5 and 5.00 give the same value.
            int baseCode = (Codiceatt != null ? Codiceatt.GetHashCode() : 0)^ DittaCg18.GetHashCode();

            var canExtend = this as ICanExtendEntityEquals<AttivitaGeneralePD>;
            if (canExtend == null)
                return baseCode;
            // When the equality extension is present, its hash is mixed in as well, keeping it
            // consistent with ExtendEquals.
            return baseCode^canExtend.ExtendGetHashCode();
        }

        public static bool operator ==(AttivitaGeneralePD obj, AttivitaGeneralePD other)
        {
            // Returns true when both operands are null and false when only the left one is.
            // Otherwise it defers to Equals, so the right operand may be null.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        public static bool operator !=(AttivitaGeneralePD obj, AttivitaGeneralePD other)
        {
            // Defined as the negation of == so the two operators can never disagree.
            return !(obj == other);
        }

        public override IEntityKey CreateKey()
        {
            // Creates a key with no owning entity; its properties then use only the key's own
            // fields.
            return new AttivitaGeneralePDKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Creates a key tied to the given entity through the base constructor. The cast throws
            // if the entity is of another type.
            return new AttivitaGeneralePDKey((AttivitaGeneralePD)currentEntity);
        }
        #endregion

        #region Key Class

        [DataContract(IsReference = true)]
        public class AttivitaGeneralePDKey : BaseKey
        {
            #region Key private fields

            private string _codiceatt;
            private decimal _dittaCg18;
       
            #endregion

            #region Key Constructors

            public AttivitaGeneralePDKey()
            {
            }

            public AttivitaGeneralePDKey(AttivitaGeneralePD currentEntity)
                : base(currentEntity)
            {
            }

            #endregion

            #region Key Public properties

            [DataMember]
            public string Codiceatt
            {
                get
                {
                    // With an owner present, the getter reads straight from the entity, so the key
                    // reflects later changes to it. The private field is returned only when there
                    // is no owner.
                    if (EntityOwner != null)
                    {
                        return ((AttivitaGeneralePD)EntityOwner).Codiceatt;
                    }

                    return _codiceatt;
                }
                set
                {
                    // Stores the value locally and, if there is an owner, also writes it to the
                    // entity, which raises that entity's change notifications.
                    _codiceatt = value;
                    if (EntityOwner != null)
                    {
                        ((AttivitaGeneralePD)EntityOwner).Codiceatt = value;
                    }
                }
            }

            [DataMember]
            public decimal DittaCg18
            {
                get
                {
                    // Works like Codiceatt: it reads from the owning entity when one exists and
                    // falls back to the key's own field otherwise.
                    if (EntityOwner != null)
                    {
                        return ((AttivitaGeneralePD)EntityOwner).DittaCg18;
                    }

                    return _dittaCg18;
                }
                set
                {
                    // Writes both the local field and, if there is an owner, the entity property,
                    // so the two stay in step.
                    _dittaCg18 = value;
                    if (EntityOwner != null)
                    {
                        ((AttivitaGeneralePD)EntityOwner).DittaCg18 = value;
                    }
                }
            }
        #endregion

        }
        #endregion

        #region Informazioni utili
        /// <summary>
        /// Alcune informazioni "grezze" utili per le operazioni di Mapping con il database.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Nome reale della Tabella sul Database alla quale fa riferimento la classe
            /// </summary>
            public const string TableName = @"PD66_ATTIVITAGEN";

            /// <summary>
            /// Nomi delle colonne nella tabella del Database
            /// </summary>
            public const string CodCostoPd05 = @"PD66_CODCOSTO_PD05";
            /// <summary>
            /// Each constant names the table column for the property of the same name.
            /// IdEntityWithDescriptions and DescrizioniLingua have no column listed here.
            /// </summary>
            public const string Codiceatt = @"PD66_CODICEATT";
            public const string Descr = @"PD66_DESCR";
            public const string DittaCg18 = @"PD66_DITTA_CG18";
            public const string IdmediaCg99 = @"PD66_IDMEDIA_CG99";
            public const string Idprov = @"PD66_IDPROV";
        }

        /// <summary>
        /// Informazioni utili, utilizzabili come costanti per invocare in modo fortemente tipizzato le entità
        /// attraverso la reflection
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Nome "logico" dell'entità
            /// </summary>
            public const string EntityName = @"AttivitaGeneralePD";
                        /// <summary>
            /// Nome "logico" del Set di entità
            /// </summary>
            public const string EntitySetName = @"AttivitaGeneralePDSet";
                        
            /// <summary>
            /// Nomi dei campi dell'entità
            /// </summary>
            public const string CodCostoPd05 = @"CodCostoPd05";
            /// <summary>
            /// These names match the property names exactly and can replace string literals when
            /// properties are looked up by name.
            /// </summary>
            public const string Codiceatt = @"Codiceatt";
            public const string Descr = @"Descr";
            public const string DittaCg18 = @"DittaCg18";
            public const string IdEntityWithDescriptions = @"IdEntityWithDescriptions";
            public const string IdmediaCg99 = @"IdmediaCg99";
            /// <summary>
            /// Idprov is the last scalar field name; the constant that follows names the related
            /// collection rather than a field.
            /// </summary>
            public const string Idprov = @"Idprov";
            /// <summary>
            /// Nomi delle entità collegate
            /// </summary>
            public const string DescrizioniLingua = @"DescrizioniLingua";
            }
        #endregion
    }
}
