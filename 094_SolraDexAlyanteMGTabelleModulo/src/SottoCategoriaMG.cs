/*
 * Represents one row of MG12_SOTTOCAT as a change-tracked child entity of CategoriaMG, identified
 * by five fields. Four of them (CategMg11, DittaCg18, MacrocatMg11, TipocfMg11) come from the
 * parent: while Parent is set their getters read the parent's properties by name, and assigning
 * Parent copies those values into local fields. Without a parent the local fields are used, and
 * their private setters also update CurrentKey. Sottcat, the fifth key field, is set directly
 * through a public setter. The description setter syncs the DescrizioniLingua set, Equals and
 * GetHashCode use the five key fields, and the nested SottoCategoriaMGKey reads and writes through
 * its owning entity.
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
    /// Sottocategorie PF
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG_Validations))]
    public class SottoCategoriaMG : BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<SottoCategoriaMG.SottoCategoriaMGKey>
    {
        #region Fields
        /// <summary>
        /// Of these backing fields, the four inherited key fields act as a cache of the parent's
        /// values while a parent is attached, and as the real values when there is none.
        /// </summary>
        private string _categMg11;
        private string _descrsottocat;
        private decimal _dittaCg18;
        /// <summary>
        /// Set in the constructor and changeable only through the private setter; passed with
        /// Idprov to the description helper on every description change.
        /// </summary>
        private Nullable<int> _idEntityWithDescriptions;
        private Nullable<decimal> _idmediaCg99;
        private int _idprov;
        private string _macrocatMg11;
        private string _sottcat;
        private decimal _tipocfMg11;
        /// <summary>
        /// Created by the constructor, or lazily by the getter if still null; every assignment
        /// registers it as a child collection of this entity.
        /// </summary>
        private DescrizioneLinguaMGSet _descrizioniLingua;
        #endregion
        #region Private Methods
        /// <summary>
        /// Called by the Descrsottocat setter once the field holds the new text, so the localized
        /// set follows the main description. It reads Idprov and IdEntityWithDescriptions at that
        /// moment, and the Idprov setter does not call it.
        /// </summary>
        private void PostSet_Descrsottocat(string value)
        {
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
        }
        #endregion
        /// <summary>
        /// Initializes static members of the <see cref="SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG"/> class.
        /// </summary>
        static SottoCategoriaMG()
        {
            // Registers a description provider so that TypeDescriptor lookups on this class also
            // see the attributes declared on SottoCategoriaMG_Validations; as a static constructor
            // it runs once, before the type is first used.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG), typeof(SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG_Validations)), typeof(SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG));
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG"/> class.
        /// </summary>
        public SottoCategoriaMG()
        {
            // Written to the field directly, so no change notification is raised during
            // construction.
            _idEntityWithDescriptions = 1015;
            // Goes through the internal setter: the field is still null, so the new set is stored
            // and registered with AddChildrenCollection, with notifications raised around it.
            this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
    
        }
    
    
        #region Public Properties
        #region InternalKeyDefiners
        /// <summary>
        /// Categoria cliente/fornitore
        /// </summary>
        [DataMember()]
        [MaxTextLength(3)]
        [Mandatory()]
        internal string CategMg11
        {
            get
            {
                // While a parent is attached, the value comes from the parent's Categ property and
                // the local field is ignored; the cast throws if that value is neither null nor a
                // string.
                if (Parent != null)
                {
                    return (string)Parent.GetPropertyValue("Categ");
                }
                else
                {
                    return _categMg11;
                }
            }		
            private set
            {
                // The full path, with notifications and a key update, runs only for a changed
                // value when there is no parent. The field is assigned before CurrentKey.CategMg11
                // because the owned key's setter assigns this property again; that re-entrant call
                // finds an equal value, takes the silent branch and ends the loop.
                if (!Object.Equals(value, _categMg11) && Parent == null)
                {
                    OnPropertyChanging(SottoCategoriaMG.Informations.CategMg11);
                    _categMg11 = value;
                    this.CurrentKey.CategMg11 = value;
                    OnPropertyChanged(SottoCategoriaMG.Informations.CategMg11);
                }
                else
                {
                    // Reached for an equal value or when a parent exists: the value is cached
                    // without notifications or a key update, and becomes what the getter returns
                    // once the parent is removed.
                    _categMg11 = value;
                }
            }
        }
        #endregion
        /// <summary>
        /// Descrizione della Sottocategoria cliente/fornitore
        /// </summary>
        [DataMember()]
        [MaxTextLength(30)]
        public string Descrsottocat
        {
            get
            {
                return _descrsottocat;
            }		
            set
            {
                if (!Object.Equals(value, _descrsottocat))
                {
                    OnPropertyChanging(SottoCategoriaMG.Informations.Descrsottocat);
                    _descrsottocat = value;
                    PostSet_Descrsottocat(value);
                    OnPropertyChanged(SottoCategoriaMG.Informations.Descrsottocat);
                }
            }
        }
        #region InternalKeyDefiners
        /// <summary>
        /// Dominio Aziendale: (AA065) Ditta Azienda
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5, 0)]
        [Mandatory()]
        internal decimal DittaCg18
        {
            get
            {
                if (Parent != null)
                {
                    // Unboxing cast: the parent's DittaCg18 value must be a boxed decimal,
                    // otherwise the cast throws.
                    return (decimal)Parent.GetPropertyValue("DittaCg18");
                }
                else
                {
                    return _dittaCg18;
                }
            }		
            private set
            {
                // Same rule as CategMg11: only a changed value with no parent raises notifications
                // and writes CurrentKey.
                if (!Object.Equals(value, _dittaCg18) && Parent == null)
                {
                    OnPropertyChanging(SottoCategoriaMG.Informations.DittaCg18);
                    _dittaCg18 = value;
                    // The field is already updated, so the key's write-back into this property
                    // ends in the silent branch.
                    this.CurrentKey.DittaCg18 = value;
                    OnPropertyChanged(SottoCategoriaMG.Informations.DittaCg18);
                }
                else
                {
                    _dittaCg18 = value;
                }
            }
        }
        #endregion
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
                    OnPropertyChanging(SottoCategoriaMG.Informations.IdEntityWithDescriptions);
                    _idEntityWithDescriptions = value;
                    OnPropertyChanged(SottoCategoriaMG.Informations.IdEntityWithDescriptions);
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
                // Object.Equals compares boxed nullable decimals by value and treats two nulls as
                // equal, so only a real change raises notifications.
                if (!Object.Equals(value, _idmediaCg99))
                {
                    OnPropertyChanging(SottoCategoriaMG.Informations.IdmediaCg99);
                    _idmediaCg99 = value;
                    OnPropertyChanged(SottoCategoriaMG.Informations.IdmediaCg99);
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
                    OnPropertyChanging(SottoCategoriaMG.Informations.Idprov);
                    _idprov = value;
                    OnPropertyChanged(SottoCategoriaMG.Informations.Idprov);
                }
            }
        }
        #region InternalKeyDefiners
        /// <summary>
        /// Codice identificativo del raggruppamento IVA (relazione a MG_MACROCR)
        /// </summary>
        [DataMember()]
        [MaxTextLength(3)]
        [Mandatory()]
        internal string MacrocatMg11
        {
            get
            {
                if (Parent != null)
                {
                    // Reads the parent's MacrocatMg10 property; the parent and child property
                    // names differ, so the string passed here must match the parent's name, not
                    // this one.
                    return (string)Parent.GetPropertyValue("MacrocatMg10");
                }
                else
                {
                    return _macrocatMg11;
                }
            }		
            private set
            {
                // Same rule as CategMg11: only a changed value with no parent raises notifications
                // and writes CurrentKey, after the field is set.
                if (!Object.Equals(value, _macrocatMg11) && Parent == null)
                {
                    OnPropertyChanging(SottoCategoriaMG.Informations.MacrocatMg11);
                    _macrocatMg11 = value;
                    this.CurrentKey.MacrocatMg11 = value;
                    OnPropertyChanged(SottoCategoriaMG.Informations.MacrocatMg11);
                }
                else
                {
                    _macrocatMg11 = value;
                }
            }
        }
        #endregion
        /// <summary>
        /// Codice identificativo della Sottocategoria
        /// </summary>
        [DataMember()]
        [MaxTextLength(3)]
        [Mandatory()]
        public string Sottcat
        {
            get
            {
                return _sottcat;
            }		
            set
            {
                // Unlike the inherited key fields, Sottcat has no parent lookup and does not write
                // CurrentKey; an owned key still sees the change because its getter reads this
                // property.
                if (!Object.Equals(value, _sottcat))
                {
                    OnPropertyChanging(SottoCategoriaMG.Informations.Sottcat);
                    _sottcat = value;
                    OnPropertyChanged(SottoCategoriaMG.Informations.Sottcat);
                }
            }
        }
        #region InternalKeyDefiners
        /// <summary>
        /// Tipo di cliente/fornitore
        /// </summary>
        [DataMember()]
        [WellFormedNumber(1, 0)]
        [Mandatory()]
        internal decimal TipocfMg11
        {
            get
            {
                if (Parent != null)
                {
                    // Reads the parent's TipocfMg10 property as a boxed decimal; any other type
                    // makes the cast throw.
                    return (decimal)Parent.GetPropertyValue("TipocfMg10");
                }
                else
                {
                    return _tipocfMg11;
                }
            }		
            private set
            {
                // Same rule as CategMg11: only a changed value with no parent raises notifications
                // and writes CurrentKey, after the field is set.
                if (!Object.Equals(value, _tipocfMg11) && Parent == null)
                {
                    OnPropertyChanging(SottoCategoriaMG.Informations.TipocfMg11);
                    _tipocfMg11 = value;
                    this.CurrentKey.TipocfMg11 = value;
                    OnPropertyChanged(SottoCategoriaMG.Informations.TipocfMg11);
                }
                else
                {
                    _tipocfMg11 = value;
                }
            }
        }
        #endregion
        #endregion
        #region Public Methods
    	/// <summary>
    	/// Casts the base key to the typed key; the cast holds for keys built by the CreateKey
    	/// overrides below.
    	/// </summary>
    	public SottoCategoriaMGKey CurrentKey
    	{
    		get 
    		{
    			return (SottoCategoriaMGKey)((IEntityWithKey)this).CurrentKey;
    		}
    	}
        #region Public Properties
        /// <summary>
        /// SottoCategoriaMG - DescrizioneLingua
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
                    OnPropertyChanging(SottoCategoriaMG.Informations.DescrizioniLingua);
                    // The old set is unregistered before the new one is registered, so the entity
                    // does not keep tracking both.
                    if (_descrizioniLingua != null)
                    {
                        RemoveChildrenCollection(_descrizioniLingua);
                    }
                    _descrizioniLingua = value;
                    AddChildrenCollection(_descrizioniLingua);
                    OnPropertyChanged(SottoCategoriaMG.Informations.DescrizioniLingua);
                }
            }
        }
        ///<summary>
        /// Proprietà di navigazione Parent dell'entità <see cref="SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG">SottoCategoriaMG</see>.
        ///</summary>
        /// <remarks>Associazione alla categoria di appartenenza</remarks>
        [DataMember()]
        public CategoriaMG Parent
        {
            get
            {
                // Returns null both when there is no parent entity and when the parent is not a
                // CategoriaMG.
                return ((IEntity)this).ParentEntity as CategoriaMG;
            }		
            internal set
            {
                // Object.Equals delegates to the parent's Equals, so replacing the parent with one
                // that compares equal raises no notifications and copies nothing.
                if (!Object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging(SottoCategoriaMG.Informations.Parent);
                    ((IEntity)this).ParentEntity = value;
                    // ParentEntity is already assigned, so Parent is non-null when the private
                    // setters below run; they take their silent branch and only cache the parent's
                    // values, without notifications or key writes. Clearing the parent copies
                    // nothing: after attaching a parent whose Categ is "A" and then setting Parent
                    // to null, CategMg11 still returns "A".
                    if (value != null)
                    {
                        CategMg11 = (string)Parent.GetPropertyValue("Categ");
                        DittaCg18 = (decimal)Parent.GetPropertyValue("DittaCg18");
                        MacrocatMg11 = (string)Parent.GetPropertyValue("MacrocatMg10");
                        TipocfMg11 = (decimal)Parent.GetPropertyValue("TipocfMg10");
                    }
                    OnPropertyChanged(SottoCategoriaMG.Informations.Parent);
                }
            }
        }
        #endregion
        #endregion
        #region Public Methods
        /// <summary>
        /// Equality is decided by the five key fields; the description, Idprov, IdmediaCg99 and the
        /// description set never affect it. For the four inherited fields the comparison uses the
        /// getters, so with a parent attached it compares the parents' values.
        /// </summary>
        public override bool Equals(object obj)
        {
            // The base comparison runs first, and obj is cast to this type only after it passes.
            if (!base.Equals(obj))
                return false;
            SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG other = (SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG)obj;
            if (!Object.Equals(this.CategMg11, other.CategMg11))
                return false;
            if (!Object.Equals(this.DittaCg18, other.DittaCg18))
                return false;
            if (!Object.Equals(this.MacrocatMg11, other.MacrocatMg11))
                return false;
            if (!Object.Equals(this.Sottcat, other.Sottcat))
                return false;
            if (!Object.Equals(this.TipocfMg11, other.TipocfMg11))
                return false;
            // A further base check on added items must also pass before the optional extension is
            // consulted.
            if (!this.CustomEqualityEvaluationForAddedItems(other))
                return false;
            
            // If this instance implements ICanExtendEntityEquals, its ExtendEquals decides the
            // final result; otherwise matching keys are enough.
            SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG> entityWithEqualsExtension = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG>;
            if (entityWithEqualsExtension != null)
                return entityWithEqualsExtension.ExtendEquals(other);
            else
                return true;           
        }

        public override int GetHashCode()
        {   
            // XORs the hash codes of the five fields Equals compares, with a null string
            // contributing 0. Because XOR ignores order, two rows that swap equal strings between,
            // say, CategMg11 and Sottcat get the same hash while Equals still tells them apart.
            int hash = 
            	(CategMg11 != null ? CategMg11.GetHashCode() : 0) ^
            	(DittaCg18.GetHashCode()) ^
            	(MacrocatMg11 != null ? MacrocatMg11.GetHashCode() : 0) ^
            	(Sottcat != null ? Sottcat.GetHashCode() : 0) ^
            	(TipocfMg11.GetHashCode()) ^
            	0;
            
            SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG> entityWithHashExtension = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG>;
            // The extension hash is mixed in under the same condition that lets ExtendEquals
            // decide equality, keeping the two in step.
            if (entityWithHashExtension != null)
                return hash ^ entityWithHashExtension.ExtendGetHashCode();
            else
                return hash;
        }

        public static bool operator ==(SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG obj, SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG other)
        {
            // Casting to object makes this a reference null test instead of a recursive call to
            // this operator; null equals null, and null never equals an instance.
            if (((object)obj) == null)
                return ((object)other) == null;
            else
                return obj.Equals(other);
        }

        public static bool operator !=(SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG obj, SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG other)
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
            return new SottoCategoriaMGKey();
        }
        
       /// <summary>
       /// Richiamata dal costruttore della classe per la creazione dell'oggetto Key dell'entity corrente.
       /// </summary>
       /// <param name="currentEntity">Entità corrente del quale creare l'oggetto Key.</param>
       /// <returns>Ritorna l'oggetto key specifico dell'entity.</returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The key built around the entity reads and writes through that entity, so it reflects
            // the parent's values when the entity has a parent.
            return new SottoCategoriaMGKey((SottoCategoriaMG)currentEntity);
        }
        #endregion
		
		#region Public definitions
    	/// <summary>
        /// Implementa la chiave tipizzata forte per la classe SottoCategoriaMG.
    	/// </summary>
        [DataContract(IsReference=true)]
        public class SottoCategoriaMGKey : BaseKey        
        {
            #region Private Fields
            /// <summary>
            /// Used only while the key has no EntityOwner; once owned, the getters return the
            /// owner's values instead.
            /// </summary>
            private string _categMg11;
            private decimal _dittaCg18;
            private string _macrocatMg11;
            private string _sottcat;
            private decimal _tipocfMg11;
            #endregion
            #region Constructors
            /// <summary>
            /// Crea una nuova istanza della classe SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG<see cref="SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMG"/>.
            /// </summary>
            public SottoCategoriaMGKey()
            {
            }
            
            /// <summary>
            /// Crea una nuova istanza della classe SolraDex.Alyante.MG_TabelleModulo.SottoCategoriaMGchiave.
            /// </summary>
            public SottoCategoriaMGKey(SottoCategoriaMG currentEntity) : base(currentEntity)
            {
            }
            #endregion 
            #region Public Properties
            /// <summary>
            /// Categoria cliente/fornitore
            /// </summary>
            /// <value>Restituisce CategMg11</value>
            [DataMember()]
            public string CategMg11
            {
                get
                {
                    if (EntityOwner != null)
                    {
            			// An owned key returns the entity's getter result, which comes from the
            			// entity's parent when one is attached.
            			return ((SottoCategoriaMG)EntityOwner).CategMg11;
                    }
                    else
                    {
                        return _categMg11;
                    }
                }
                set
                {
                    _categMg11 = value;
                    // If the owning entity has a parent, its private setter only caches the value,
                    // and its getter keeps returning the parent's value, so this write has no
                    // visible effect until the parent is cleared.
                    if (EntityOwner != null)
                    {     
                        ((SottoCategoriaMG)EntityOwner).CategMg11= value;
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
            			return ((SottoCategoriaMG)EntityOwner).DittaCg18;
                    }
                    else
                    {
                        return _dittaCg18;
                    }
                }
                set
                {
                    // Same two-place write as CategMg11, with the same parent rule.
                    _dittaCg18 = value;
                    if (EntityOwner != null)
                    {     
                        ((SottoCategoriaMG)EntityOwner).DittaCg18= value;
                    }
                }
            }
            /// <summary>
            /// Codice identificativo del raggruppamento IVA (relazione a MG_MACROCR)
            /// </summary>
            /// <value>Restituisce MacrocatMg11</value>
            [DataMember()]
            public string MacrocatMg11
            {
                get
                {
                    if (EntityOwner != null)
                    {
            			return ((SottoCategoriaMG)EntityOwner).MacrocatMg11;
                    }
                    else
                    {
                        return _macrocatMg11;
                    }
                }
                set
                {
                    // Same two-place write as CategMg11, with the same parent rule.
                    _macrocatMg11 = value;
                    if (EntityOwner != null)
                    {     
                        ((SottoCategoriaMG)EntityOwner).MacrocatMg11= value;
                    }
                }
            }
            /// <summary>
            /// Codice identificativo della Sottocategoria
            /// </summary>
            /// <value>Restituisce Sottcat</value>
            [DataMember()]
            public string Sottcat
            {
                get
                {
                    if (EntityOwner != null)
                    {
            			return ((SottoCategoriaMG)EntityOwner).Sottcat;
                    }
                    else
                    {
                        return _sottcat;
                    }
                }
                set
                {
                    // Sottcat has a public setter on the entity, so when owned this write always
                    // takes effect and raises the entity's notifications if the value changed.
                    _sottcat = value;
                    if (EntityOwner != null)
                    {     
                        ((SottoCategoriaMG)EntityOwner).Sottcat= value;
                    }
                }
            }
            /// <summary>
            /// Tipo di cliente/fornitore
            /// </summary>
            /// <value>Restituisce TipocfMg11</value>
            [DataMember()]
            public decimal TipocfMg11
            {
                get
                {
                    if (EntityOwner != null)
                    {
            			return ((SottoCategoriaMG)EntityOwner).TipocfMg11;
                    }
                    else
                    {
                        return _tipocfMg11;
                    }
                }
                set
                {
                    // Same two-place write as CategMg11, with the same parent rule.
                    _tipocfMg11 = value;
                    if (EntityOwner != null)
                    {     
                        ((SottoCategoriaMG)EntityOwner).TipocfMg11= value;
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
            /// Table and column names for the eight persisted properties; IdEntityWithDescriptions,
            /// DescrizioniLingua and Parent have no column listed here.
            /// </summary>
            public const string TableName = "MG12_SOTTOCAT";
            public const string CategMg11 = "MG12_CATEG_MG11";
            public const string Descrsottocat = "MG12_DESCRSOTTOCAT";
            public const string DittaCg18 = "MG12_DITTA_CG18";
            public const string IdmediaCg99 = "MG12_IDMEDIA_CG99";
            public const string Idprov = "MG12_IDPROV";
            public const string MacrocatMg11 = "MG12_MACROCAT_MG11";
            public const string Sottcat = "MG12_SOTTCAT";
            public const string TipocfMg11 = "MG12_TIPOCF_MG11";
        }
        #endregion
		#region EntityInfo
        public static class Informations
        {
            public const string EntityName = "SottoCategoriaMG";
            public const string EntitySetName = "SottoCategoriaMGSet";
            #region Properties
            #region SimpleProperty
            #region NavigableProperty
            #region CategMg11
            /// <summary>
            /// Each constant equals its property's name, and the setters pass it to
            /// OnPropertyChanging and OnPropertyChanged, so renaming a property requires changing
            /// its constant too.
            /// </summary>
            public const string CategMg11 = "CategMg11";
            #endregion
            #region Descrsottocat
            public const string Descrsottocat = "Descrsottocat";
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
            #region MacrocatMg11
            public const string MacrocatMg11 = "MacrocatMg11";
            #endregion
            #region Sottcat
            public const string Sottcat = "Sottcat";
            #endregion
            #region TipocfMg11
            public const string TipocfMg11 = "TipocfMg11";
            #endregion
            #endregion
            #region NavigateProperty
            #region DescrizioniLingua
            public const string DescrizioniLingua = "DescrizioniLingua";
            #endregion
            #region Parent
            /// <summary>
            /// Used by the Parent setter's notifications; the parent lookups in the getters use the
            /// parent's own property names, not these constants.
            /// </summary>
            public const string Parent = "Parent";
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
