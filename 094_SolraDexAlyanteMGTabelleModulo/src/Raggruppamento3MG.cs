/*
 * Represents one row of MG33_RAGGRCF3 as a change-tracked entity whose identity is the triple
 * CodRaggrcf3, DittaCg18 and Tipocf. Each property setter ignores an equal value; otherwise it
 * wraps the field write in OnPropertyChanging and OnPropertyChanged, using the names in
 * Informations. The description setter also pushes its text into the DescrizioniLingua child set,
 * which the constructor creates and registers with the base entity. The nested
 * Raggruppamento3MGKey exposes the same three values, reading and writing through its owning
 * entity when it has one. Equals, GetHashCode and the operators compare only those key fields plus
 * optional extension hooks.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Raggruppamenti PF
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG_Validations))]
    public class Raggruppamento3MG : BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<Raggruppamento3MG.Raggruppamento3MGKey>
    {
        #region Fields
        /// <summary>
        /// Of these backing fields, only _codRaggrcf3, _dittaCg18 and _tipocf take part in Equals,
        /// GetHashCode and the key.
        /// </summary>
        private string _codRaggrcf3;
        private string _descraggrcf3;
        private decimal _dittaCg18;
        /// <summary>
        /// Set in the constructor and changeable only through the private setter; passed with
        /// Idprov to the description helper on every description change.
        /// </summary>
        private Nullable<int> _idEntityWithDescriptions;
        private Nullable<decimal> _idmediaCg99;
        private int _idprov;
        private decimal _tipocf;
        /// <summary>
        /// Created by the constructor, or lazily by the getter if still null; every assignment
        /// registers it as a child collection of this entity.
        /// </summary>
        private DescrizioneLinguaMGSet _descrizioniLingua;
        #endregion
        #region Private Methods
        /// <summary>
        /// Called by the Descraggrcf3 setter once the field holds the new text, so the localized
        /// set follows the main description. It reads Idprov and IdEntityWithDescriptions at that
        /// moment; the Idprov setter does not call it, so changing Idprov later leaves existing
        /// entries as they were written.
        /// </summary>
        private void PostSet_Descraggrcf3(string value)
        {
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
        }
        #endregion
        /// <summary>
        /// Initializes static members of the <see cref="SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG"/> class.
        /// </summary>
        static Raggruppamento3MG()
        {
            // Registers a description provider so that TypeDescriptor lookups on this class also
            // see the attributes declared on Raggruppamento3MG_Validations; as a static
            // constructor it runs once, before the type is first used.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG), typeof(SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG_Validations)), typeof(SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG));
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG"/> class.
        /// </summary>
        public Raggruppamento3MG()
        {
            // Written to the field directly, so no change notification is raised during
            // construction.
            _idEntityWithDescriptions = 1018;
            // Goes through the internal setter: the field is still null, so the new set is stored
            // and registered with AddChildrenCollection, with change notifications raised around
            // it.
            this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
    
        }
    
    
        #region Public Properties
        /// <summary>
        /// Codice Identificativo della Categoria di PF
        /// </summary>
        [DataMember()]
        [MaxTextLength(3)]
        [Mandatory()]
        public string CodRaggrcf3
        {
            get
            {
                return _codRaggrcf3;
            }		
            set
            {
                // Object.Equals treats two nulls as equal, so assigning the current code again,
                // null included, raises no notifications.
                if (!Object.Equals(value, _codRaggrcf3))
                {
                    OnPropertyChanging(Raggruppamento3MG.Informations.CodRaggrcf3);
                    _codRaggrcf3 = value;
                    OnPropertyChanged(Raggruppamento3MG.Informations.CodRaggrcf3);
                }
            }
        }
        
        /// <summary>
        /// Descrizione del Raggruppamento
        /// </summary>
        [DataMember()]
        [MaxTextLength(30)]
        public string Descraggrcf3
        {
            get
            {
                return _descraggrcf3;
            }		
            set
            {
                if (!Object.Equals(value, _descraggrcf3))
                {
                    OnPropertyChanging(Raggruppamento3MG.Informations.Descraggrcf3);
                    _descraggrcf3 = value;
                    // Runs after the field is assigned and before OnPropertyChanged, so listeners
                    // notified of the change already find the localized set updated.
                    PostSet_Descraggrcf3(value);
                    OnPropertyChanged(Raggruppamento3MG.Informations.Descraggrcf3);
                }
            }
        }
        
        /// <summary>
        /// Dominio Aziendale: (AA065) Ditta Azienda
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5, 0)]
        [Mandatory()]
        public decimal DittaCg18
        {
            get
            {
                return _dittaCg18;
            }		
            set
            {
                // Object.Equals compares the boxed decimals by value, so 5m and 5.00m count as
                // equal and the assignment is skipped, keeping the old scale.
                if (!Object.Equals(value, _dittaCg18))
                {
                    OnPropertyChanging(Raggruppamento3MG.Informations.DittaCg18);
                    _dittaCg18 = value;
                    OnPropertyChanged(Raggruppamento3MG.Informations.DittaCg18);
                }
            }
        }
        
        /// <summary>
        /// Id o GUID per la lingua di tutti gli entity contenenti testi localizzabili
        /// </summary>
        [DataMember()]
        public Nullable<int> IdEntityWithDescriptions
        {
            get
            {
                return _idEntityWithDescriptions;
            }		
            // Private: callers can read the value fixed by the constructor but cannot replace it.
            private set
            {
                if (!Object.Equals(value, _idEntityWithDescriptions))
                {
                    OnPropertyChanging(Raggruppamento3MG.Informations.IdEntityWithDescriptions);
                    _idEntityWithDescriptions = value;
                    OnPropertyChanged(Raggruppamento3MG.Informations.IdEntityWithDescriptions);
                }
            }
        }
        
        /// <summary>
        /// Collegamento con le tabelle Mycommerce
        /// </summary>
        [DataMember()]
        [WellFormedNumber(12, 0)]
        public Nullable<decimal> IdmediaCg99
        {
            get
            {
                return _idmediaCg99;
            }		
            set
            {
                if (!Object.Equals(value, _idmediaCg99))
                {
                    OnPropertyChanging(Raggruppamento3MG.Informations.IdmediaCg99);
                    _idmediaCg99 = value;
                    OnPropertyChanged(Raggruppamento3MG.Informations.IdmediaCg99);
                }
            }
        }
        
        /// <summary>
        /// Dominio Aziendale: (AA066) ID del provider per le Descrizioni localizzabili
        /// </summary>
        [DataMember()]
        [WellFormedNumber(10, 0)]
        [Mandatory()]
        public int Idprov
        {
            get
            {
                return _idprov;
            }		
            set
            {
                if (!Object.Equals(value, _idprov))
                {
                    OnPropertyChanging(Raggruppamento3MG.Informations.Idprov);
                    _idprov = value;
                    OnPropertyChanged(Raggruppamento3MG.Informations.Idprov);
                }
            }
        }
        
        /// <summary>
        /// Tipo di cliente/fornitore
        /// </summary>
        [DataMember()]
        [WellFormedNumber(1, 0)]
        [Mandatory()]
        public decimal Tipocf
        {
            get
            {
                return _tipocf;
            }		
            set
            {
                if (!Object.Equals(value, _tipocf))
                {
                    OnPropertyChanging(Raggruppamento3MG.Informations.Tipocf);
                    _tipocf = value;
                    OnPropertyChanged(Raggruppamento3MG.Informations.Tipocf);
                }
            }
        }
        
        #endregion
    
    	#region Public Methods
    	/// <summary>
    	/// Casts the base key to the typed key; the cast holds for keys built by the CreateKey
    	/// overrides below.
    	/// </summary>
    	public Raggruppamento3MGKey CurrentKey
    	{
    		get 
    		{
    			return (Raggruppamento3MGKey)((IEntityWithKey)this).CurrentKey;
    		}
    	}
        #region Public Properties
    	/// <summary>
    	/// Raggruppamento3MG - DescrizioneLingua
        /// </summary>
        [DataMember()]
        [InternalMultipleRelationAttribute()]
        public DescrizioneLinguaMGSet DescrizioniLingua
        {
            get
            {
                // Lazy path for a null field: creates the set and registers it before returning,
                // so callers never receive null from here.
                if (_descrizioniLingua == null)
                {   
                    _descrizioniLingua = new DescrizioneLinguaMGSet(this);                     
                    AddChildrenCollection(_descrizioniLingua);
                }
                return _descrizioniLingua;
            }		
            internal set 
            {
                if (!Object.Equals(value, _descrizioniLingua))
                {
                    OnPropertyChanging(Raggruppamento3MG.Informations.DescrizioniLingua);
                    // The old set is unregistered before the new one is registered, so the entity
                    // does not keep tracking both.
                    if (_descrizioniLingua != null)
                    {
                        RemoveChildrenCollection(_descrizioniLingua);
                    }
                    _descrizioniLingua = value;
                    AddChildrenCollection(_descrizioniLingua);
                    OnPropertyChanged(Raggruppamento3MG.Informations.DescrizioniLingua);
                }
            }
        }
        #endregion
        #endregion		
        				
        
        #region Public Methods
        /// <summary>
        /// Equality is decided by the three key fields only; Descraggrcf3, Idprov, IdmediaCg99 and
        /// the description set never affect it.
        /// </summary>
        public override bool Equals(object obj)
        {
            // The base comparison runs first, and obj is cast to this type only after it passes.
            if (!base.Equals(obj))
                return false;
            SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG other = (SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG)obj;
            if (!Object.Equals(this.CodRaggrcf3, other.CodRaggrcf3))
                return false;
            if (!Object.Equals(this.DittaCg18, other.DittaCg18))
                return false;
            if (!Object.Equals(this.Tipocf, other.Tipocf))
                return false;
            // A further base check on added items must also pass before the optional extension is
            // consulted.
            if (!this.CustomEqualityEvaluationForAddedItems(other))
                return false;
            
            // If this instance implements ICanExtendEntityEquals, its ExtendEquals decides the
            // final result; otherwise matching keys are enough.
            SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG> entityWithEqualsExtension = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG>;
            if (entityWithEqualsExtension != null)
                return entityWithEqualsExtension.ExtendEquals(other);
            else
                return true;           
        }

        public override int GetHashCode()
        {   
            // XORs the hash codes of the same fields Equals compares, with a null code
            // contributing 0. Example: code null, DittaCg18 1 and Tipocf 2 give 0 ^
            // 1m.GetHashCode() ^ 2m.GetHashCode(), the same for any entity with those values.
            int hash = 
            	(CodRaggrcf3 != null ? CodRaggrcf3.GetHashCode() : 0) ^
            	(DittaCg18.GetHashCode()) ^
            	(Tipocf.GetHashCode()) ^
            	0;
            
            SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG> entityWithHashExtension = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG>;
            // The extension hash is mixed in under the same condition that lets ExtendEquals
            // decide equality, keeping the two in step.
            if (entityWithHashExtension != null)
                return hash ^ entityWithHashExtension.ExtendGetHashCode();
            else
                return hash;
        }

        public static bool operator ==(SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG obj, SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG other)
        {
            // Casting to object makes this a reference null test instead of a recursive call to
            // this operator; null equals null, and null never equals an instance.
            if (((object)obj) == null)
                return ((object)other) == null;
            else
                return obj.Equals(other);
        }

        public static bool operator !=(SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG obj, SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG other)
        {
            // Defined through == so both operators share the same null handling.
            return !(obj == other);
        }
        /// <summary>
        /// Richiamata dal costruttore della classe per la creazione dell'oggetto Key dell'entity corrente.
        /// </summary>
        /// <returns>Ritorna l'oggetto key specifico dell'entity.</returns>
        public override IEntityKey CreateKey()
        {
            // Returns an unattached key, whose properties use its own fields until an owner is
            // set.
            return new Raggruppamento3MGKey();
        }
        
       /// <summary>
       /// Richiamata dal costruttore della classe per la creazione dell'oggetto Key dell'entity corrente.
       /// </summary>
       /// <param name="currentEntity">Entità corrente del quale creare l'oggetto Key.</param>
       /// <returns>Ritorna l'oggetto key specifico dell'entity.</returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The key built around the entity reads and writes through that entity.
            return new Raggruppamento3MGKey((Raggruppamento3MG)currentEntity);
        }
        #endregion
		
		#region Public definitions
    	/// <summary>
        /// Implementa la chiave tipizzata forte per la classe Raggruppamento3MG.
    	/// </summary>
        [DataContract(IsReference=true)]
        public class Raggruppamento3MGKey : BaseKey        
        {
            #region Private Fields
            /// <summary>
            /// Used only while the key has no EntityOwner; once owned, the getters return the
            /// owner's values instead.
            /// </summary>
            private string _codRaggrcf3;
            private decimal _dittaCg18;
            private decimal _tipocf;
            #endregion
            #region Constructors
            /// <summary>
            /// Crea una nuova istanza della classe SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG<see cref="SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MG"/>.
            /// </summary>
            public Raggruppamento3MGKey()
            {
            }
            
            /// <summary>
            /// Crea una nuova istanza della classe SolraDex.Alyante.MG_TabelleModulo.Raggruppamento3MGchiave.
            /// </summary>
            public Raggruppamento3MGKey(Raggruppamento3MG currentEntity) : base(currentEntity)
            {
            }
            #endregion 
            #region Public Properties
            /// <summary>
            /// Codice Identificativo della Categoria di PF
            /// </summary>
            /// <value>Restituisce CodRaggrcf3</value>
            [DataMember()]
            public string CodRaggrcf3
            {
                get
                {
                    // An owned key never holds its own copy of the value: it reads the entity's
                    // current property, so later edits on the entity show up here.
                    if (EntityOwner != null)
                    {
            			return ((Raggruppamento3MG)EntityOwner).CodRaggrcf3;
                    }
                    else
                    {
                        return _codRaggrcf3;
                    }
                }
                set
                {
                    // Stored locally first, then, if owned, assigned to the entity's property,
                    // which raises the entity's change notifications; the local copy matches
                    // whatever was last written through the key.
                    _codRaggrcf3 = value;
                    if (EntityOwner != null)
                    {     
                        ((Raggruppamento3MG)EntityOwner).CodRaggrcf3= value;
                    }
                }
            }
            /// <summary>
            /// Dominio Aziendale: (AA065) Ditta Azienda
            /// </summary>
            /// <value>Restituisce DittaCg18</value>
            [DataMember()]
            public decimal DittaCg18
            {
                get
                {
                    if (EntityOwner != null)
                    {
            			return ((Raggruppamento3MG)EntityOwner).DittaCg18;
                    }
                    else
                    {
                        return _dittaCg18;
                    }
                }
                set
                {
                    // Same two-place write as CodRaggrcf3.
                    _dittaCg18 = value;
                    if (EntityOwner != null)
                    {     
                        ((Raggruppamento3MG)EntityOwner).DittaCg18= value;
                    }
                }
            }
            /// <summary>
            /// Tipo di cliente/fornitore
            /// </summary>
            /// <value>Restituisce Tipocf</value>
            [DataMember()]
            public decimal Tipocf
            {
                get
                {
                    if (EntityOwner != null)
                    {
            			return ((Raggruppamento3MG)EntityOwner).Tipocf;
                    }
                    else
                    {
                        return _tipocf;
                    }
                }
                set
                {
                    // Same two-place write as CodRaggrcf3.
                    _tipocf = value;
                    if (EntityOwner != null)
                    {     
                        ((Raggruppamento3MG)EntityOwner).Tipocf= value;
                    }
                }
            }
            
            #endregion            
        }
        #endregion
        #region DatabaseSchemaInfo
        public static class DatabaseInformations
        {
            /// <summary>
            /// Table and column names for the six persisted properties; IdEntityWithDescriptions
            /// and DescrizioniLingua have no column listed here.
            /// </summary>
            public const string TableName = "MG33_RAGGRCF3";
            public const string CodRaggrcf3 = "MG33_CODRAGGRCF3";
            public const string Descraggrcf3 = "MG33_DESCRAGGRCF3";
            public const string DittaCg18 = "MG33_DITTA_CG18";
            public const string IdmediaCg99 = "MG33_IDMEDIA_CG99";
            public const string Idprov = "MG33_IDPROV";
            public const string Tipocf = "MG33_TIPOCF";
        }
        #endregion
		#region EntityInfo
        public static class Informations
        {
            /// <summary>
            /// EntityName and EntitySetName identify this entity and its set by name.
            /// </summary>
            public const string EntityName = "Raggruppamento3MG";
            public const string EntitySetName = "Raggruppamento3MGSet";
            #region Properties
            #region SimpleProperty
            #region NavigableProperty
            #region CodRaggrcf3
            /// <summary>
            /// Each constant equals its property's name, and the setters pass it to
            /// OnPropertyChanging and OnPropertyChanged, so renaming a property requires changing
            /// its constant too.
            /// </summary>
            public const string CodRaggrcf3 = "CodRaggrcf3";
            #endregion
            #region Descraggrcf3
            public const string Descraggrcf3 = "Descraggrcf3";
            #endregion
            #region DittaCg18
            public const string DittaCg18 = "DittaCg18";
            #endregion
            #region IdEntityWithDescriptions
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            #endregion
            #region IdmediaCg99
            public const string IdmediaCg99 = "IdmediaCg99";
            #endregion
            #region Idprov
            public const string Idprov = "Idprov";
            #endregion
            #region Tipocf
            public const string Tipocf = "Tipocf";
            #endregion
            #endregion
            #region NavigateProperty
            #region DescrizioniLingua
            /// <summary>
            /// Navigation property name, used by the DescrizioniLingua setter's notifications.
            /// </summary>
            public const string DescrizioniLingua = "DescrizioniLingua";
            #endregion
            #endregion
            #endregion
            #region ComplexProperty
            #endregion
            #endregion
        }
        #endregion	
    }
}
