/*
 * Models one row of table PC01_DESCRPDC, identified only by its numeric Codice. Each row owns a
 * ConfigContoAnaliticoCISet of child configurations, which is registered with the base entity as a
 * child collection. Through the IGruppoContoAnaliticoContract interface it exposes that set as a
 * read-only enumerable. In the same way, NumLivelli mirrors Totlivelli, and TipoPDC converts
 * IndTipopdc into a TipoContoCoin value. Equality and hashing rest on Codice, then base checks and
 * an optional extension hook; setters raise change events only when a value really changes.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using System.Collections.Generic;
    
    /// <summary>
    /// IsReference=true keeps object identity during data contract serialization, so the child set
    /// and this entity can refer to each other without being duplicated.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [System.ComponentModel.DataAnnotations.MetadataTypeAttribute(typeof(GruppoContoAnaliticoCI_Validations))]
    public class GruppoContoAnaliticoCI : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.Shared.Contracts.DomainModel.IGruppoContoAnaliticoContract, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<GruppoContoAnaliticoCI.GruppoContoAnaliticoCIKey>
    {
        
        private decimal _codice;
        
        private string _descr;
        
        /// <summary>
        /// IdmediaCg99 is the only value without a Mandatory rule, which is why it is nullable.
        /// </summary>
        private global::System.Nullable<decimal> _idmediaCg99;
        
        private decimal _indOrdclassidesc;
        
        private decimal _indTipopdc;
        
        private decimal _totlivelli;
        
        /// <summary>
        /// Child collection, created by the constructor and recreated on demand by the
        /// Configurazioni getter whenever this field is null.
        /// </summary>
        private ConfigContoAnaliticoCISet _configurazioni;
        
        /// <summary>
        /// Makes DataAnnotations declared on GruppoContoAnaliticoCI_Validations visible for this
        /// type through TypeDescriptor; it runs once before first use.
        /// </summary>
        static GruppoContoAnaliticoCI()
        {
            global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(GruppoContoAnaliticoCI), typeof(GruppoContoAnaliticoCI_Validations)), typeof(GruppoContoAnaliticoCI));
        }
        
        public GruppoContoAnaliticoCI()
        {
            // Goes through the property setter rather than the field. Since the field starts null
            // the value counts as a change, so the new set is registered as a children collection,
            // with Changing/Changed raised.
            this.Configurazioni = new ConfigContoAnaliticoCISet(this);
        }
        
        /// <summary>
        /// The sole key component, mandatory and checked by WellFormedNumberAttribute(3, 0).
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(3, 0)]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Codice
        {
            get
            {
                return this._codice;
            }
            set
            {
                if ((!object.Equals(value, this._codice) & true))
                {
                    this.OnPropertyChanging("Codice");
                    this._codice = value;
                    this.OnPropertyChanged("Codice");
                }
            }
        }
        
        /// <summary>
        /// Mandatory description, at most 40 characters.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Descr
        {
            get
            {
                return this._descr;
            }
            set
            {
                if ((!object.Equals(value, this._descr) & true))
                {
                    this.OnPropertyChanging("Descr");
                    this._descr = value;
                    this.OnPropertyChanged("Descr");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(12, 0)]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> IdmediaCg99
        {
            get
            {
                return this._idmediaCg99;
            }
            set
            {
                // For the nullable value, null over null counts as equal, so clearing an already
                // empty value raises no events.
                if ((!object.Equals(value, this._idmediaCg99) & true))
                {
                    this.OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(1, 0)]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndOrdclassidesc
        {
            get
            {
                return this._indOrdclassidesc;
            }
            set
            {
                if ((!object.Equals(value, this._indOrdclassidesc) & true))
                {
                    this.OnPropertyChanging("IndOrdclassidesc");
                    this._indOrdclassidesc = value;
                    this.OnPropertyChanged("IndOrdclassidesc");
                }
            }
        }
        
        /// <summary>
        /// Read by TipoPDC through an int conversion.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal IndTipopdc
        {
            get
            {
                return this._indTipopdc;
            }
            set
            {
                if ((!object.Equals(value, this._indTipopdc) & true))
                {
                    this.OnPropertyChanging("IndTipopdc");
                    this._indTipopdc = value;
                    this.OnPropertyChanged("IndTipopdc");
                }
            }
        }
        
        /// <summary>
        /// Read unchanged by NumLivelli.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(1, 0)]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Totlivelli
        {
            get
            {
                return this._totlivelli;
            }
            set
            {
                if ((!object.Equals(value, this._totlivelli) & true))
                {
                    this.OnPropertyChanging("Totlivelli");
                    this._totlivelli = value;
                    this.OnPropertyChanged("Totlivelli");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        [global::SolraDex.AlyCE.DomainModel.InternalMultipleRelationAttribute()]
        public ConfigContoAnaliticoCISet Configurazioni
        {
            get
            {
                // Covers an instance whose field is still null, such as one built without running
                // the constructor; the set is created and registered before being returned.
                if ((this._configurazioni == null))
                {
                    this._configurazioni = new ConfigContoAnaliticoCISet(this);
                    this.AddChildrenCollection(this._configurazioni);
                }
                return this._configurazioni;
            }
            internal set
            {
                // The order is Changing, unregister the old set, store and register the new one,
                // then Changed, so the base entity never tracks two sets at once.
                if ((!object.Equals(value, this._configurazioni) & true))
                {
                    this.OnPropertyChanging("Configurazioni");
                    if ((this._configurazioni != null))
                    {
                        base.RemoveChildrenCollection(this._configurazioni);
                    }
                    this._configurazioni = value;
                    this.AddChildrenCollection(this._configurazioni);
                    this.OnPropertyChanged("Configurazioni");
                }
            }
        }
        
        /// <summary>
        /// Name constants for the entity, its set and each property, for name-based access.
        /// </summary>
        public static class Informations
        {
            
            public const string EntityName = "GruppoContoAnaliticoCI";
            
            public const string EntitySetName = "GruppoContoAnaliticoCISet";
            
            public const string Codice = "Codice";
            
            public const string Descr = "Descr";
            
            public const string IdmediaCg99 = "IdmediaCg99";
            
            public const string IndOrdclassidesc = "IndOrdclassidesc";
            
            public const string IndTipopdc = "IndTipopdc";
            
            public const string Totlivelli = "Totlivelli";
            
            public const string Configurazioni = "Configurazioni";
        }
        
        /// <summary>
        /// Table and column names for the mapped values; Configurazioni has no column of its own
        /// here.
        /// </summary>
        public static class DatabaseInformations
        {
            
            public const string TableName = "PC01_DESCRPDC";
            
            public const string Codice = "PC01_CODICE";
            
            public const string Descr = "PC01_DESCR";
            
            public const string IdmediaCg99 = "PC01_IDMEDIA_CG99";
            
            public const string IndOrdclassidesc = "PC01_INDORDCLASSIDESC";
            
            public const string IndTipopdc = "PC01_INDTIPOPDC";
            
            public const string Totlivelli = "PC01_TOTLIVELLI";
        }
        
        /// <summary>
        /// Key made of Codice alone; with an owning entity it forwards to that entity, otherwise it
        /// keeps the value itself.
        /// </summary>
        [System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
        public class GruppoContoAnaliticoCIKey : SolraDex.AlyCE.DomainModel.BaseKey
        {
            
            private decimal _codice;
            
            public GruppoContoAnaliticoCIKey()
            {
            }
            
            public GruppoContoAnaliticoCIKey(GruppoContoAnaliticoCI currentEntity) : 
                    base(currentEntity)
            {
            }
            
            [System.Runtime.Serialization.DataMemberAttribute()]
            public decimal Codice
            {
                // Reads through the owner so the key follows later changes to the entity's Codice.
                get
                {
                    if ((EntityOwner != null))
                    {
                        return ((GruppoContoAnaliticoCI)(EntityOwner)).Codice;
                    }
                    else
                    {
                        return this._codice;
                    }
                }
                // Always stores locally, then pushes into the owner, whose setter raises change
                // events when the value differs.
                set
                {
                    this._codice = value;
                    if ((EntityOwner != null))
                    {
                        ((GruppoContoAnaliticoCI)(EntityOwner)).Codice = value;
                    }
                }
            }
        }
        
        /// <summary>
        /// Contract view of the child set, handed out as the set itself rather than as a copy.
        /// </summary>
        IEnumerable<IConfigContoAnaliticoContract> IGruppoContoAnaliticoContract.Configurazioni
        {
            get
            {
                return this.Configurazioni;
            }
        }
        
        /// <summary>
        /// Alias of Totlivelli for the contract; it has no setter, so changes go through
        /// Totlivelli.
        /// </summary>
        public decimal NumLivelli
        {
            get
            {
                return this.Totlivelli;
            }
        }
        
        public SolraDex.AlyCE.Shared.Contracts.DomainModel.TipoContoCoin TipoPDC
        {
            get
            {
                // The decimal-to-int cast drops any fraction (2.7 gives 2), and an enum cast does
                // not check defined members, so a number with no matching TipoContoCoin still
                // converts.
                return ((SolraDex.AlyCE.Shared.Contracts.DomainModel.TipoContoCoin)(((int)(this.IndTipopdc))));
            }
        }
        
        /// <summary>
        /// Base equality must pass first; only then is obj cast, so an object of another type
        /// reaching the cast would throw InvalidCastException.
        /// </summary>
        public override bool Equals(object obj)
        {
            if ((base.Equals(obj) == false))
            {
                return false;
            }
            GruppoContoAnaliticoCI current = ((GruppoContoAnaliticoCI)(obj));
            // Codice is the whole key, so two rows with the same Codice count as equal even when
            // their descriptions differ.
            if ((!object.Equals(this.Codice, current.Codice)))
            {
                return false;
            }
            if ((base.CustomEqualityEvaluationForAddedItems(current) == false))
            {
                return false;
            }
            // An ICanExtendEntityEquals implementation, if present, makes the final decision;
            // otherwise matching Codice is enough.
            global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<GruppoContoAnaliticoCI> customEqualizableObject = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<GruppoContoAnaliticoCI>);
            if ((customEqualizableObject == null))
            {
                return true;
            }
            return customEqualizableObject.ExtendEquals(current);
        }
        
        public override int GetHashCode()
        {
            // Hash of Codice alone, matching the key comparison in Equals; 3 and 3.0 compare equal
            // as decimals and hash the same.
            var temphashNameTable = this.Codice.GetHashCode();
            var extendableGetHashCode = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<GruppoContoAnaliticoCI>);
            if ((extendableGetHashCode == null))
            {
                return (temphashNameTable);
            }
            return (temphashNameTable ^ extendableGetHashCode.ExtendGetHashCode());
        }
        
        /// <summary>
        /// Null-safe: two nulls are equal, null against an instance is not, otherwise Equals
        /// decides.
        /// </summary>
        public static bool operator ==(GruppoContoAnaliticoCI obj, GruppoContoAnaliticoCI other)
        {
            if (((object)obj != null))
            {
                return obj.Equals(other);
            }
            return ((object)other == null);
        }
        
        public static bool operator !=(GruppoContoAnaliticoCI obj, GruppoContoAnaliticoCI other)
        {
            return (obj == other == false);
        }
        
        /// <summary>
        /// Returns a key with no owning entity, holding its Codice locally.
        /// </summary>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
        {
            return new GruppoContoAnaliticoCIKey();
        }
        
        /// <summary>
        /// Returns a key bound to the given entity; an entity of another type makes the cast throw.
        /// </summary>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
        {
            return new GruppoContoAnaliticoCIKey(((GruppoContoAnaliticoCI)(currentEntity)));
        }
        
        /// <summary>
        /// Typed view of the key kept by the base entity through IEntityWithKey.
        /// </summary>
        public GruppoContoAnaliticoCIKey CurrentKey
        {
            get
            {
                return ((GruppoContoAnaliticoCIKey)(((SolraDex.AlyCE.DomainModel.IEntityWithKey)(this)).CurrentKey));
            }
        }
    }
}
