/*
 * A data-contract entity for one row of the MG5G_RAGGVAR table, keyed by three values that live
 * both on the entity and in a nested key object that reads through to its owner. Two key values,
 * CodicevarMg5f and DittaCg18, come from a parent ConfigVarianteMG. While Parent is set their
 * getters read it by name, and assigning Parent copies them into local fields. CodRaggvar is the
 * one key value set directly, and its setter pushes each change into CurrentKey. Descrraggvar and
 * the nullable IdmediaCg99 stay outside the key, Equals and the hash.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    #region using directives

    using System;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;

    #endregion

    /// <summary>
    /// MetadataType ties this entity to RaggruppamentoVarianteMG_Validations, which the static
    /// constructor also registers with TypeDescriptor.
    /// </summary>
    [DataContract(IsReference = true),
    MetadataType(typeof(RaggruppamentoVarianteMG_Validations))]
    public  class RaggruppamentoVarianteMG :  BaseEntity, IEntityWithTypedKey<RaggruppamentoVarianteMG.RaggruppamentoVarianteMGKey>
    {
        #region RaggruppamentoVarianteMG

        /// <summary>
        /// Registers the validations class as the metadata type with TypeDescriptor once per type,
        /// so attribute lookups through TypeDescriptor find the attributes declared there.
        /// </summary>
        static RaggruppamentoVarianteMG()
        { 
        System.ComponentModel.TypeDescriptor.AddProviderTransparent( new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider( typeof( RaggruppamentoVarianteMG ), typeof( RaggruppamentoVarianteMG_Validations ) ), typeof( RaggruppamentoVarianteMG ) );
        }

        /// <summary>
        /// Every field starts at its default: null strings, zero decimals, a null IdmediaCg99 and
        /// no parent.
        /// </summary>
        public RaggruppamentoVarianteMG()
        {
            
		}

        

        #endregion RaggruppamentoVarianteMG

        #region DatabaseInformations

        /// <summary>
        /// Table and column names for MG5G_RAGGVAR; each column constant is named after the
        /// property it stores.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string
                TableName                                        = "MG5G_RAGGVAR";
            public const string
                CodicevarMg5f                                    = "MG5G_CODICEVAR_MG5F",
                CodRaggvar                                       = "MG5G_CODRAGGVAR",
                Descrraggvar                                     = "MG5G_DESCRRAGGVAR",
                DittaCg18                                        = "MG5G_DITTA_CG18",
                IdmediaCg99                                      = "MG5G_IDMEDIA_CG99";
        }

        #endregion DatabaseInformations

        #region RaggruppamentoVarianteMGKey

        /// <summary>
        /// Typed key for the three identifying values. When EntityOwner is set, reads and writes go
        /// to the owning entity; when it is null, the backing fields are used.
        /// </summary>
        [DataContract(IsReference = true)]
        public class RaggruppamentoVarianteMGKey : BaseKey
        {
            #region Properties




            #region Key

            private string _codicevarMg5f;
            [DataMember]
            public string CodicevarMg5f
            {
                // A bound key returns whatever the entity reports, which may be the value
                // inherited from ConfigVarianteMG.
                get
                { if (this.EntityOwner != null)
                      {
                          return (( RaggruppamentoVarianteMG)this.EntityOwner).CodicevarMg5f;
                      }
                          else                    return this._codicevarMg5f; }
                // Writes its own field first, then the owner through its private setter, which a
                // nested type may call.
                set
                { this._codicevarMg5f = value;
			if (this.EntityOwner != null)
                    {
                        (( RaggruppamentoVarianteMG)this.EntityOwner).CodicevarMg5f = value;
                    }
                }
            }
            /// <summary>
            /// Unlike the inherited values, CodRaggvar is written by the entity's own setter into
            /// this key as well, so a change can start on either side.
            /// </summary>
            private string _codRaggvar;
            [DataMember]
            public string CodRaggvar
            {
                get
                { if (this.EntityOwner != null)
                      {
                          return (( RaggruppamentoVarianteMG)this.EntityOwner).CodRaggvar;
                      }
                          else                    return this._codRaggvar; }
                // Started here, the owner's setter sees a new value, stores it and writes back
                // into this key; that write finds the owner already holding the value, so the
                // chain stops.
                set
                { this._codRaggvar = value;
			if (this.EntityOwner != null)
                    {
                        (( RaggruppamentoVarianteMG)this.EntityOwner).CodRaggvar = value;
                    }
                }
            }
            /// <summary>
            /// Same read-through pattern for DittaCg18; a detached key starts at 0.
            /// </summary>
            private decimal _dittaCg18;
            [DataMember]
            public decimal DittaCg18
            {
                get
                { if (this.EntityOwner != null)
                      {
                          return (( RaggruppamentoVarianteMG)this.EntityOwner).DittaCg18;
                      }
                          else                    return this._dittaCg18; }
                set
                { this._dittaCg18 = value;
			if (this.EntityOwner != null)
                    {
                        (( RaggruppamentoVarianteMG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }

            #endregion Key


            #endregion Properties

            #region Construction

            /// <summary>
            /// Detached key that keeps its values in its own fields; returned by CreateKey().
            /// </summary>
            public RaggruppamentoVarianteMGKey()
            {
            }

            /// <summary>
            /// Passes the entity to BaseKey; used by CreateKey(IEntity).
            /// </summary>
            public RaggruppamentoVarianteMGKey(RaggruppamentoVarianteMG currentEntity)
                : base(currentEntity)
            {
            }

            #endregion Construction
        }

        #endregion RaggruppamentoVarianteMGKey

        #region Properties




        #region Key

        private decimal _dittaCg18;
        /// <summary>
        /// Inherited key value; internal with a private setter, so only the Parent setter and the
        /// key change it.
        /// </summary>
        [Mandatory]		[WellFormedNumber(5,0)]		[DataMember]        internal decimal DittaCg18
        {
            get
            {
                // With a parent attached the local field is bypassed and the parent's DittaCg18 is
                // returned.
                if (this.Parent != null)
                {
                    decimal cValue = (decimal)Parent.GetPropertyValue("DittaCg18");
                    
                    return (decimal)Parent.GetPropertyValue("DittaCg18");
                }
                else
                {
                    return this._dittaCg18;
                }
            }

            // Raises events and updates the key only when the value changes while no parent is
            // attached; in every other case it stores the field without notification.
            private set
            {
                if (!object.Equals(value, this._dittaCg18) && this.Parent == null)
                {
                    OnPropertyChanging("DittaCg18");
                    // Storing the field before writing the key makes the key's callback into this
                    // setter a no-op.
                    this._dittaCg18 = value;
                    this.CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
                else
                {
                    this._dittaCg18 = value;
                }
            }
        }

        private string _codicevarMg5f;
        /// <summary>
        /// Inherited from the parent, where it is looked up under the name Codicevar rather than
        /// CodicevarMg5f; the Parent setter uses the same name, so both paths agree.
        /// </summary>
        [Mandatory]		[MaxTextLength(20)]		[DataMember]        internal string CodicevarMg5f
        {
            get
            {
                if (this.Parent != null)
                {
                    string cValue = (string)Parent.GetPropertyValue("Codicevar");
                    
                    return (string)Parent.GetPropertyValue("Codicevar");
                }
                else
                {
                    return this._codicevarMg5f;
                }
            }

            // Same guarded pattern: events and a key update only on a real change with no parent
            // attached.
            private set
            {
                if (!object.Equals(value, this._codicevarMg5f) && this.Parent == null)
                {
                    OnPropertyChanging("CodicevarMg5f");
                    this._codicevarMg5f = value;
                    this.CurrentKey.CodicevarMg5f = value;
                    OnPropertyChanged("CodicevarMg5f");
                }
                else
                {
                    this._codicevarMg5f = value;
                }
            }
        }

        private string _codRaggvar;
        /// <summary>
        /// The only key value this entity sets itself. The field is written before CurrentKey, so
        /// the key's write back into this setter finds the value unchanged and returns without
        /// raising a second event.
        /// </summary>
        [Mandatory]		[MaxTextLength(25)]		[UpperCase]		[DataMember]
        public string CodRaggvar
        {
            get
            {
                return this._codRaggvar;
            }

            set
            {
                if (!object.Equals(value, this._codRaggvar))
                {
                    OnPropertyChanging("CodRaggvar");
                    this._codRaggvar = value;
                    this.CurrentKey.CodRaggvar = value;
                    OnPropertyChanged("CodRaggvar");
                }
            }
        }

        private string _descrraggvar;
        /// <summary>
        /// Outside the key, so it takes no part in Equals or GetHashCode.
        /// </summary>
        [MaxTextLength(40)]		[DataMember]
        public string Descrraggvar
        {
            get
            {
                return this._descrraggvar;
            }

            set
            {
                if (!object.Equals(value, this._descrraggvar))
                {
                    OnPropertyChanging("Descrraggvar");
                    this._descrraggvar = value;
                    OnPropertyChanged("Descrraggvar");
                }
            }
        }

        private decimal? _idmediaCg99;
        /// <summary>
        /// Nullable, so it may be absent. object.Equals treats two nulls as equal, so setting null
        /// on a null value raises no events.
        /// </summary>
        [WellFormedNumber(12,0)]		[DataMember]
        public decimal? IdmediaCg99
        {
            get
            {
                return this._idmediaCg99;
            }

            set
            {
                if (!object.Equals(value, this._idmediaCg99))
                {
                    OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        #region CurrentKey

        public RaggruppamentoVarianteMGKey CurrentKey
        {
            // Typed view of the key object kept by the base entity; CreateKey supplies this type.
            get { return (RaggruppamentoVarianteMGKey)((IEntityWithKey)this).CurrentKey; }
        }

        #endregion CurrentKey

        #region Parent	//--- ChainField ---

        [DataMember]
        public ConfigVarianteMG Parent
        {
            // Null when no parent is attached or the parent is not a ConfigVarianteMG, in which
            // case the inherited getters read local fields.
            get { return ((IEntity)this).ParentEntity as ConfigVarianteMG; }
            // The parent is assigned before copying, so the private setters take their quiet
            // branch and only store the values.
            internal set
            {
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging("Parent");

                    ((IEntity)this).ParentEntity = value;
					// Clearing the parent copies nothing, so the fields keep the last parent's
					// values, and those are returned once Parent is null.
					if( value != null )
                    {
                        this.CodicevarMg5f = (string)Parent.GetPropertyValue("Codicevar");
                        this.DittaCg18 = (decimal)Parent.GetPropertyValue("DittaCg18");
                    }

                    OnPropertyChanged("Parent");
                }
            }
        }

        #endregion Parent

        #endregion Key


        #endregion Properties

        #region Equals

		/// <summary>
		/// After base.Equals accepts obj, compares only the three key values, so entities differing
		/// only in Descrraggvar or IdmediaCg99 are equal if the remaining checks pass.
		/// </summary>
		public override bool Equals(object obj)
        {
            if( !base.Equals(obj) )
                return false;

            RaggruppamentoVarianteMG other = (RaggruppamentoVarianteMG)obj;

            if (! ( 
                   object.Equals(this.CodicevarMg5f, other.CodicevarMg5f)
                && object.Equals(this.CodRaggvar, other.CodRaggvar)
                && object.Equals(this.DittaCg18, other.DittaCg18)
                ))
                return false;

            // Extra rule from BaseEntity, consulted only after the key values match.
            if (!base.CustomEqualityEvaluationForAddedItems(other))
                return false;

            // An optional partial implementation of ICanExtendEntityEquals can add equality terms;
            // without one, matching keys are enough.
            ICanExtendEntityEquals<RaggruppamentoVarianteMG> extendedThis = this as ICanExtendEntityEquals<RaggruppamentoVarianteMG>;
            if (extendedThis == null)
                return true;

            return extendedThis.ExtendEquals(other);
        }

        #endregion Equals

        #region GetHashCode

        public override int GetHashCode()
        {
            // XOR of the three key hashes, with null strings counting as 0. Identical
            // CodicevarMg5f and CodRaggvar strings cancel each other, leaving only the DittaCg18
            // hash.
            int hash = (this.CodicevarMg5f != null ? this.CodicevarMg5f.GetHashCode() : 0) 
                ^ (this.CodRaggvar != null ? this.CodRaggvar.GetHashCode() : 0) 
                ^ this.DittaCg18.GetHashCode();

            // Mixes in the extension's hash so that it agrees with the extended Equals.
            ICanExtendEntityEquals<RaggruppamentoVarianteMG> extendedThis = this as ICanExtendEntityEquals<RaggruppamentoVarianteMG>;
            if (extendedThis == null)
                return hash;
            else
                return hash ^ extendedThis.ExtendGetHashCode();
        }

        #endregion GetHashCode

        #region Equal operators

        public static bool operator ==(RaggruppamentoVarianteMG obj, RaggruppamentoVarianteMG other)
        {
            // Null-safe on the left: two nulls are equal, and a null compared with an instance is
            // not; otherwise the comparison goes to Equals.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        public static bool operator !=(RaggruppamentoVarianteMG obj, RaggruppamentoVarianteMG other)
        {
            return !(obj == other);
        }

        #endregion Equal operators

        #region CreateKey

        /// <summary>
        /// Returns an unbound key that stores its values itself.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new RaggruppamentoVarianteMGKey();
        }

        /// <summary>
        /// Returns a key bound to the entity; an argument of another entity type fails the cast and
        /// throws.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new RaggruppamentoVarianteMGKey((RaggruppamentoVarianteMG)currentEntity);
        }

        #endregion CreateKey

        #region Informations

        /// <summary>
        /// Entity, entity-set and property names as constants for code that refers to properties by
        /// name.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "RaggruppamentoVarianteMG";
            public const string EntitySetName = "RaggruppamentoVarianteMGSet";

            #region Generated
            public const string
                CodicevarMg5f                                    = "CodicevarMg5f",
                CodRaggvar                                       = "CodRaggvar",
                Descrraggvar                                     = "Descrraggvar",
                DittaCg18                                        = "DittaCg18",
                IdmediaCg99                                      = "IdmediaCg99",
                Parent											= "Parent";
            #endregion Generated
        }

        #endregion Informations
    }
}
