/*
 * A data-contract entity for one row of the MG5H_COMPRAGVAR table, whose five key values are held
 * both on the entity and in a nested key object that reads through to its owning entity. Three of
 * those values, CodicevarMg5f, DittaCg18 and OpzioneMg5e, come from a parent OpzioneMG. While
 * Parent is set, their getters read the parent by property name, and assigning Parent copies them
 * into local fields. RaggrMg5g, Seqopzione and Descr are plain change-notifying properties.
 * Equals, GetHashCode and the == operators compare the five key values, and a partial class that
 * implements ICanExtendEntityEquals can add its own terms.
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
    /// MetadataType names the companion class that holds the validation attributes, and the static
    /// constructor below registers the same pairing with TypeDescriptor.
    /// </summary>
    [DataContract(IsReference = true),
    MetadataType(typeof(RaggruppamentoOpzioneMG_Validations))]
    public  class RaggruppamentoOpzioneMG :  BaseEntity, IEntityWithTypedKey<RaggruppamentoOpzioneMG.RaggruppamentoOpzioneMGKey>
    {
        #region RaggruppamentoOpzioneMG

        /// <summary>
        /// Registers RaggruppamentoOpzioneMG_Validations with TypeDescriptor as the metadata type,
        /// so code that reads attributes through TypeDescriptor sees the attributes declared there
        /// as if they were on this class; being a static constructor, it runs once before the type
        /// is first used.
        /// </summary>
        static RaggruppamentoOpzioneMG()
        { 
        System.ComponentModel.TypeDescriptor.AddProviderTransparent( new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider( typeof( RaggruppamentoOpzioneMG ), typeof( RaggruppamentoOpzioneMG_Validations ) ), typeof( RaggruppamentoOpzioneMG ) );
        }

        /// <summary>
        /// Starts with every field at its default: null strings, zero decimals and no parent
        /// entity.
        /// </summary>
        public RaggruppamentoOpzioneMG()
        {
            
		}

        

        #endregion RaggruppamentoOpzioneMG

        #region DatabaseInformations

        /// <summary>
        /// Physical table and column names for this entity, kept as constants so that query code
        /// does not repeat literals; each column constant shares its name with the matching
        /// property and with the constant in Informations.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string
                TableName                                        = "MG5H_COMPRAGVAR";
            public const string
                CodicevarMg5f                                    = "MG5H_CODICEVAR_MG5F",
                Descr                                            = "MG5H_DESCR",
                DittaCg18                                        = "MG5H_DITTA_CG18",
                OpzioneMg5e                                      = "MG5H_OPZIONE_MG5E",
                RaggrMg5g                                        = "MG5H_RAGGR_MG5G",
                Seqopzione                                       = "MG5H_SEQOPZIONE";
        }

        #endregion DatabaseInformations

        #region RaggruppamentoOpzioneMGKey

        /// <summary>
        /// Typed key holding the five values that identify a row. When EntityOwner is set, each
        /// property reads and writes the owning entity; when it is null, each uses its own backing
        /// field.
        /// </summary>
        [DataContract(IsReference = true)]
        public class RaggruppamentoOpzioneMGKey : BaseKey
        {
            #region Properties




            #region Key

            /// <summary>
            /// Read only while the key has no EntityOwner, but the setter always updates it, so it
            /// holds the last value assigned through the key.
            /// </summary>
            private string _codicevarMg5f;
            [DataMember]
            public string CodicevarMg5f
            {
                get
                { if (this.EntityOwner != null)
                      {
                          // Reading through the owner lets the key follow every change made on the
                          // entity, including a value the entity currently inherits from its
                          // Parent.
                          return (( RaggruppamentoOpzioneMG)this.EntityOwner).CodicevarMg5f;
                      }
                          else                    return this._codicevarMg5f; }
                // The call to the entity's private setter compiles because a nested type can reach
                // private members of its containing type.
                set
                { this._codicevarMg5f = value;
			if (this.EntityOwner != null)
                    {
                        (( RaggruppamentoOpzioneMG)this.EntityOwner).CodicevarMg5f = value;
                    }
                }
            }
            /// <summary>
            /// Same read-through pattern for DittaCg18; on a detached key the field starts at 0.
            /// </summary>
            private decimal _dittaCg18;
            [DataMember]
            public decimal DittaCg18
            {
                get
                { if (this.EntityOwner != null)
                      {
                          return (( RaggruppamentoOpzioneMG)this.EntityOwner).DittaCg18;
                      }
                          else                    return this._dittaCg18; }
                set
                { this._dittaCg18 = value;
			if (this.EntityOwner != null)
                    {
                        (( RaggruppamentoOpzioneMG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }
            /// <summary>
            /// Same pattern for OpzioneMg5e, which the bound entity may be reading from its parent.
            /// </summary>
            private string _opzioneMg5e;
            [DataMember]
            public string OpzioneMg5e
            {
                get
                { if (this.EntityOwner != null)
                      {
                          return (( RaggruppamentoOpzioneMG)this.EntityOwner).OpzioneMg5e;
                      }
                          else                    return this._opzioneMg5e; }
                set
                { this._opzioneMg5e = value;
			if (this.EntityOwner != null)
                    {
                        (( RaggruppamentoOpzioneMG)this.EntityOwner).OpzioneMg5e = value;
                    }
                }
            }
            /// <summary>
            /// When bound, this reads straight from the entity, and that is the only way it follows
            /// RaggrMg5g, because the entity's RaggrMg5g setter never writes into the key.
            /// </summary>
            private string _raggrMg5g;
            [DataMember]
            public string RaggrMg5g
            {
                get
                { if (this.EntityOwner != null)
                      {
                          return (( RaggruppamentoOpzioneMG)this.EntityOwner).RaggrMg5g;
                      }
                          else                    return this._raggrMg5g; }
                set
                { this._raggrMg5g = value;
			if (this.EntityOwner != null)
                    {
                        (( RaggruppamentoOpzioneMG)this.EntityOwner).RaggrMg5g = value;
                    }
                }
            }
            /// <summary>
            /// Like RaggrMg5g, Seqopzione reaches a bound key only through this getter, since the
            /// entity's setter does not update CurrentKey.
            /// </summary>
            private decimal _seqopzione;
            [DataMember]
            public decimal Seqopzione
            {
                get
                { if (this.EntityOwner != null)
                      {
                          return (( RaggruppamentoOpzioneMG)this.EntityOwner).Seqopzione;
                      }
                          else                    return this._seqopzione; }
                set
                { this._seqopzione = value;
			if (this.EntityOwner != null)
                    {
                        (( RaggruppamentoOpzioneMG)this.EntityOwner).Seqopzione = value;
                    }
                }
            }

            #endregion Key


            #endregion Properties

            #region Construction

            /// <summary>
            /// Creates a detached key whose properties use their own backing fields; CreateKey()
            /// returns this form.
            /// </summary>
            public RaggruppamentoOpzioneMGKey()
            {
            }

            /// <summary>
            /// Hands the entity to BaseKey; CreateKey(IEntity) uses this form.
            /// </summary>
            public RaggruppamentoOpzioneMGKey(RaggruppamentoOpzioneMG currentEntity)
                : base(currentEntity)
            {
            }

            #endregion Construction
        }

        #endregion RaggruppamentoOpzioneMGKey

        #region Properties




        #region Key

        private string _codicevarMg5f;
        /// <summary>
        /// Internal with a private setter, so code outside the assembly sees this value only
        /// through the key, and inside the class it changes only through the Parent setter or the
        /// key.
        /// </summary>
        [Mandatory]		[MaxTextLength(20)]		[DataMember]        internal string CodicevarMg5f
        {
            get
            {
                // While a parent is attached, the parent is the source of the value and the local
                // field is ignored; the field is read only when Parent is null.
                if (this.Parent != null)
                {
                    string cValue = (string)Parent.GetPropertyValue("CodicevarMg5f");
                    
                    return (string)Parent.GetPropertyValue("CodicevarMg5f");
                }
                else
                {
                    return this._codicevarMg5f;
                }
            }

            // With a parent attached, or with an unchanged value, the field is still written, but
            // no events fire and the key is not touched, since the getter keeps reading the parent
            // anyway.
            private set
            {
                if (!object.Equals(value, this._codicevarMg5f) && this.Parent == null)
                {
                    OnPropertyChanging("CodicevarMg5f");
                    // The field has to be assigned before the key. When the key is bound to this
                    // entity, its setter calls back into this setter; that second call finds the
                    // value already equal, takes the else branch, and the round trip stops after
                    // one step.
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

        /// <summary>
        /// Not part of the key, Equals or GetHashCode, so editing the description never changes
        /// equality.
        /// </summary>
        private string _descr;
        [MaxTextLength(160)]		[DataMember]
        public string Descr
        {
            get
            {
                return this._descr;
            }

            set
            {
                if (!object.Equals(value, this._descr))
                {
                    OnPropertyChanging("Descr");
                    this._descr = value;
                    OnPropertyChanged("Descr");
                }
            }
        }

        private decimal _dittaCg18;
        /// <summary>
        /// Inherited from the parent in the same way as CodicevarMg5f; when detached, the value
        /// defaults to 0.
        /// </summary>
        [WellFormedNumber(5,0),Mandatory]		[DataMember]        internal decimal DittaCg18
        {
            get
            {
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

            private set
            {
                if (!object.Equals(value, this._dittaCg18) && this.Parent == null)
                {
                    OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    // The same ordering as for CodicevarMg5f ends the callback from the key after
                    // one round.
                    this.CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
                else
                {
                    this._dittaCg18 = value;
                }
            }
        }

        private string _opzioneMg5e;
        /// <summary>
        /// Unlike the other two inherited values it carries no Mandatory attribute. The parent is
        /// looked up by the name MG5E_OPZIONE, the same name the Parent setter copies from, so both
        /// paths read the same parent value.
        /// </summary>
        [MaxTextLength(20)]		[DataMember]        internal string OpzioneMg5e
        {
            get
            {
                if (this.Parent != null)
                {
                    string cValue = (string)Parent.GetPropertyValue("MG5E_OPZIONE");
                    
                    return (string)Parent.GetPropertyValue("MG5E_OPZIONE");
                }
                else
                {
                    return this._opzioneMg5e;
                }
            }

            private set
            {
                if (!object.Equals(value, this._opzioneMg5e) && this.Parent == null)
                {
                    OnPropertyChanging("OpzioneMg5e");
                    this._opzioneMg5e = value;
                    this.CurrentKey.OpzioneMg5e = value;
                    OnPropertyChanged("OpzioneMg5e");
                }
                else
                {
                    this._opzioneMg5e = value;
                }
            }
        }

        private string _raggrMg5g;
        /// <summary>
        /// A key value set directly, not inherited; the setter notifies but never writes
        /// CurrentKey, because a bound key already reads this property.
        /// </summary>
        [Mandatory]		[MaxTextLength(25)]		[DataMember]
        public string RaggrMg5g
        {
            get
            {
                return this._raggrMg5g;
            }

            set
            {
                if (!object.Equals(value, this._raggrMg5g))
                {
                    OnPropertyChanging("RaggrMg5g");
                    this._raggrMg5g = value;
                    OnPropertyChanged("RaggrMg5g");
                }
            }
        }

        private decimal _seqopzione;
        /// <summary>
        /// Key value set directly. Because object.Equals compares boxed decimals by value, setting
        /// 5 when the field holds 5.0 raises no events.
        /// </summary>
        [WellFormedNumber(4,0),Mandatory]		[DataMember]
        public decimal Seqopzione
        {
            get
            {
                return this._seqopzione;
            }

            set
            {
                if (!object.Equals(value, this._seqopzione))
                {
                    OnPropertyChanging("Seqopzione");
                    this._seqopzione = value;
                    OnPropertyChanged("Seqopzione");
                }
            }
        }

        #region CurrentKey

        public RaggruppamentoOpzioneMGKey CurrentKey
        {
            // Casts the base key to the typed key; CreateKey always produces this type, so the
            // cast holds for keys created here.
            get { return (RaggruppamentoOpzioneMGKey)((IEntityWithKey)this).CurrentKey; }
        }

        #endregion CurrentKey

        #region Parent	//--- ChainField ---

        [DataMember]
        public OpzioneMG Parent
        {
            // The as cast yields null if the parent entity is not an OpzioneMG, and the inherited
            // getters then fall back to local fields.
            get { return ((IEntity)this).ParentEntity as OpzioneMG; }
            // ParentEntity is assigned before the inherited values are copied, so the private
            // setters see Parent set and take their quiet branch: they store the field without
            // raising events or writing the key.
            internal set
            {
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging("Parent");

                    ((IEntity)this).ParentEntity = value;
					// Setting Parent to null copies nothing, so the fields keep the values from
					// the last parent, and the getters return those values once the parent is
					// gone.
					if( value != null )
                    {
                        this.CodicevarMg5f = (string)Parent.GetPropertyValue("CodicevarMg5f");
                        this.DittaCg18 = (decimal)Parent.GetPropertyValue("DittaCg18");
                        this.OpzioneMg5e = (string)Parent.GetPropertyValue("MG5E_OPZIONE");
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
		/// Returns false unless base.Equals accepts obj, then compares the five key values. Two
		/// entities that share all five values but differ in Descr are equal, provided the base
		/// added-item check and any extension also agree.
		/// </summary>
		public override bool Equals(object obj)
        {
            if( !base.Equals(obj) )
                return false;

            RaggruppamentoOpzioneMG other = (RaggruppamentoOpzioneMG)obj;

            if (! ( 
                   object.Equals(this.CodicevarMg5f, other.CodicevarMg5f)
                && object.Equals(this.DittaCg18, other.DittaCg18)
                && object.Equals(this.OpzioneMg5e, other.OpzioneMg5e)
                && object.Equals(this.RaggrMg5g, other.RaggrMg5g)
                && object.Equals(this.Seqopzione, other.Seqopzione)
                ))
                return false;

            // Further equality rule applied by BaseEntity to the other entity; it is checked only
            // after the key values match.
            if (!base.CustomEqualityEvaluationForAddedItems(other))
                return false;

            // Lets a partial declaration of this class that implements ICanExtendEntityEquals add
            // its own equality terms; without one, matching key values are enough.
            ICanExtendEntityEquals<RaggruppamentoOpzioneMG> extendedThis = this as ICanExtendEntityEquals<RaggruppamentoOpzioneMG>;
            if (extendedThis == null)
                return true;

            return extendedThis.ExtendEquals(other);
        }

        #endregion Equals

        #region GetHashCode

        public override int GetHashCode()
        {
            // XOR of the five key hashes, with a null string counting as 0; it uses the same
            // values as Equals, so equal entities hash alike. Equal strings cancel out: if
            // CodicevarMg5f and RaggrMg5g hold the same text, neither affects the hash. Inherited
            // values are read live from Parent, so the hash changes when the parent's values
            // change.
            int hash = (this.CodicevarMg5f != null ? this.CodicevarMg5f.GetHashCode() : 0) 
                ^ this.DittaCg18.GetHashCode() 
                ^ (this.OpzioneMg5e != null ? this.OpzioneMg5e.GetHashCode() : 0) 
                ^ (this.RaggrMg5g != null ? this.RaggrMg5g.GetHashCode() : 0) 
                ^ this.Seqopzione.GetHashCode();

            // Folds in the extension's hash, keeping the hash in step with the extended Equals.
            ICanExtendEntityEquals<RaggruppamentoOpzioneMG> extendedThis = this as ICanExtendEntityEquals<RaggruppamentoOpzioneMG>;
            if (extendedThis == null)
                return hash;
            else
                return hash ^ extendedThis.ExtendGetHashCode();
        }

        #endregion GetHashCode

        #region Equal operators

        public static bool operator ==(RaggruppamentoOpzioneMG obj, RaggruppamentoOpzioneMG other)
        {
            // Two null references are equal and a null on the left equals only null; otherwise the
            // comparison defers to Equals.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        public static bool operator !=(RaggruppamentoOpzioneMG obj, RaggruppamentoOpzioneMG other)
        {
            return !(obj == other);
        }

        #endregion Equal operators

        #region CreateKey

        /// <summary>
        /// Detached key with empty backing fields.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new RaggruppamentoOpzioneMGKey();
        }

        /// <summary>
        /// Key bound to the given entity; the argument is cast to RaggruppamentoOpzioneMG, so any
        /// other entity type throws InvalidCastException.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new RaggruppamentoOpzioneMGKey((RaggruppamentoOpzioneMG)currentEntity);
        }

        #endregion CreateKey

        #region Informations

        /// <summary>
        /// Entity, entity-set and property names as constants, so callers can refer to properties
        /// by name without string literals.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "RaggruppamentoOpzioneMG";
            public const string EntitySetName = "RaggruppamentoOpzioneMGSet";

            #region Generated
            public const string
                CodicevarMg5f                                    = "CodicevarMg5f",
                Descr                                            = "Descr",
                DittaCg18                                        = "DittaCg18",
                OpzioneMg5e                                      = "OpzioneMg5e",
                RaggrMg5g                                        = "RaggrMg5g",
                Seqopzione                                       = "Seqopzione",
                Parent											= "Parent";
            #endregion Generated
        }

        #endregion Informations
    }
}
