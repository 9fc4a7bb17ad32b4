/*
 * Defines a serializable entity holding project and job-code fields for a document header,
 * identified by a two-part key made of DittaCg18 and NumregCo99. Each setter compares the new
 * value with the stored one and raises changing/changed notifications only on a real change. When
 * a parent DocumentoTestataMG is attached, the two key properties read the parent's "Ditta" and
 * "NumReg" values instead of their own fields, and assigning Parent copies those values in. The
 * nested key class reads and writes the key through its owning entity when it has one. Equality
 * and hashing use only the key plus optional extension hooks.
 */
#region Using directives

using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

#endregion

namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// MetadataType points DataAnnotations at the validations class; the static constructor
    /// registers the same pairing with TypeDescriptor so both lookup paths see the same attributes.
    /// </summary>
    [MetadataType(typeof(DocumentoTestataProgettiMG_Validations))]
	[DataContract(IsReference = true)]
	public class DocumentoTestataProgettiMG : BaseEntity , IEntityWithTypedKey<DocumentoTestataProgettiMG.DocumentoTestataProgettiMGKey>
	{
		#region Private fields

        /// <summary>
        /// Nullable fields stay null until assigned, so "not set" is distinct from zero.
        /// </summary>
        private int? _causmgoMgfo;
        private string _codCommessa;
        private string _codDipPd06;
        private string _codProgcol;
        private string _codProgetto;
        private decimal? _codScommessa;
        private decimal? _codSprogcol;
        private decimal? _codSprogetto;
        /// <summary>
        /// These two key fields are the source of truth only while no parent is attached; with a
        /// parent they keep a last-copied snapshot.
        /// </summary>
        private decimal _dittaCg18;
        private string _nodorifcolPd0c;
        private string _nodorifPd0c;
        private string _numregCo99;

		#endregion

		#region Constructors

        static DocumentoTestataProgettiMG(){
            // Runs once, before first use of the type, so every TypeDescriptor query for this
            // class merges in the attributes declared on the validations class.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoTestataProgettiMG), typeof(DocumentoTestataProgettiMG_Validations)),typeof(DocumentoTestataProgettiMG));
		}

        /// <summary>
        /// Leaves every field at its default: DittaCg18 reads 0 and NumregCo99 reads null until set
        /// or until a parent is attached.
        /// </summary>
        public DocumentoTestataProgettiMG()
		{
		}

		#endregion

		#region Public properties

                [DataMember]
                [WellFormedNumber(10, 0)]
                public int? CausmgoMgfo 
                {
                    get { return _causmgoMgfo; }
                    set
                    {
                        // Object.Equals handles nulls on both sides, so assigning null over null,
                        // or 5 over 5, raises no notifications.
                        if(!Object.Equals(value, _causmgoMgfo))
                        {
                            // Changing is raised before the store so listeners can still read the
                            // old value; Changed follows once the new value is in place.
                            OnPropertyChanging("CausmgoMgfo");
                            _causmgoMgfo = value;                                            
                            OnPropertyChanged("CausmgoMgfo");                                                
                        }
                    }
                }

                [DataMember]
                [MaxTextLength(25)]
                public string CodCommessa 
                {
                    get { return _codCommessa; }
                    set
                    {
                        // String comparison is ordinal and case-sensitive, so "abc" replaced by
                        // "ABC" counts as a change, and so does null replaced by an empty string.
                        if(!Object.Equals(value, _codCommessa))
                        {
                            OnPropertyChanging("CodCommessa");
                            _codCommessa = value;                                            
                            OnPropertyChanged("CodCommessa");                                                
                        }
                    }
                }

                [DataMember]
                [MaxTextLength(5)]
                public string CodDipPd06 
                {
                    get { return _codDipPd06; }
                    set
                    {
                        if(!Object.Equals(value, _codDipPd06))
                        {
                            OnPropertyChanging("CodDipPd06");
                            _codDipPd06 = value;                                            
                            OnPropertyChanged("CodDipPd06");                                                
                        }
                    }
                }

                [DataMember]
                [MaxTextLength(25)]
                public string CodProgcol 
                {
                    get { return _codProgcol; }
                    set
                    {
                        if(!Object.Equals(value, _codProgcol))
                        {
                            OnPropertyChanging("CodProgcol");
                            _codProgcol = value;                                            
                            OnPropertyChanged("CodProgcol");                                                
                        }
                    }
                }

                [DataMember]
                [MaxTextLength(25)]
                public string CodProgetto 
                {
                    get { return _codProgetto; }
                    set
                    {
                        if(!Object.Equals(value, _codProgetto))
                        {
                            OnPropertyChanging("CodProgetto");
                            _codProgetto = value;                                            
                            OnPropertyChanged("CodProgetto");                                                
                        }
                    }
                }

                [DataMember]
                [WellFormedNumber(4, 0)]
                public decimal? CodScommessa 
                {
                    get { return _codScommessa; }
                    set
                    {
                        // Decimal equality ignores scale, so assigning 1.00m over 1.0m is treated
                        // as no change and the stored scale stays 1.0m.
                        if(!Object.Equals(value, _codScommessa))
                        {
                            OnPropertyChanging("CodScommessa");
                            _codScommessa = value;                                            
                            OnPropertyChanged("CodScommessa");                                                
                        }
                    }
                }

                [DataMember]
                [WellFormedNumber(4, 0)]
                public decimal? CodSprogcol 
                {
                    get { return _codSprogcol; }
                    set
                    {
                        if(!Object.Equals(value, _codSprogcol))
                        {
                            OnPropertyChanging("CodSprogcol");
                            _codSprogcol = value;                                            
                            OnPropertyChanged("CodSprogcol");                                                
                        }
                    }
                }

                [DataMember]
                [WellFormedNumber(4, 0)]
                public decimal? CodSprogetto 
                {
                    get { return _codSprogetto; }
                    set
                    {
                        if(!Object.Equals(value, _codSprogetto))
                        {
                            OnPropertyChanging("CodSprogetto");
                            _codSprogetto = value;                                            
                            OnPropertyChanged("CodSprogetto");                                                
                        }
                    }
                }

                [DataMember]
				[Mandatory]
                [WellFormedNumber(5, 0)]
                internal decimal DittaCg18 
                {
                    // With a parent attached, every read fetches the parent's "Ditta"; the
                    // unboxing cast requires it to be a boxed decimal, otherwise it throws.
                    get 
                    {
                       if (Parent != null) 
                       { 
					       return (decimal)Parent.GetPropertyValue("Ditta"); 
				       }
					   return _dittaCg18; 
                    }
                    // Private, but reachable from the Parent setter and from the nested key class,
                    // which can access private members of its enclosing type.
                    private set
                    {
                        // The notifying path runs only for a real change while detached; with a
                        // parent attached, the value is stored silently and the key is not
                        // touched.
                        if(!Object.Equals(value, _dittaCg18) && Parent == null)
                        {
                            OnPropertyChanging("DittaCg18");
                            _dittaCg18 = value;                                            
                            // The field is assigned before the key is updated, which stops
                            // recursion: for example, going from 0 to 7, the key's setter writes 7
                            // back here, Object.Equals(7, 7) is true, and the else branch just
                            // stores 7 again.
                            CurrentKey.DittaCg18 = value;                                            
                            OnPropertyChanged("DittaCg18");                                                
                        } 
                       else 
                       {
						 // Reached both for an unchanged value and for any value while attached;
						 // in the attached case the getter keeps returning the parent's value, so
						 // this store only matters after detaching.
						 _dittaCg18 = value;
                       }
                    }
                }

                [DataMember]
                [MaxTextLength(25)]
                public string NodorifcolPd0c 
                {
                    get { return _nodorifcolPd0c; }
                    set
                    {
                        if(!Object.Equals(value, _nodorifcolPd0c))
                        {
                            OnPropertyChanging("NodorifcolPd0c");
                            _nodorifcolPd0c = value;                                            
                            OnPropertyChanged("NodorifcolPd0c");                                                
                        }
                    }
                }

                [DataMember]
                [MaxTextLength(25)]
                public string NodorifPd0c 
                {
                    get { return _nodorifPd0c; }
                    set
                    {
                        if(!Object.Equals(value, _nodorifPd0c))
                        {
                            OnPropertyChanging("NodorifPd0c");
                            _nodorifPd0c = value;                                            
                            OnPropertyChanged("NodorifPd0c");                                                
                        }
                    }
                }

                [DataMember]
                [MaxTextLength(12)]
				[Mandatory]
                internal string NumregCo99 
                {
                    get 
                    {
                       if (Parent != null) 
                       { 
					       // Same rule as DittaCg18: while attached, the parent's "NumReg" wins,
					       // and it must be a string or null for the cast to succeed.
					       return (string)Parent.GetPropertyValue("NumReg"); 
				       }
					   return _numregCo99; 
                    }
                    private set
                    {
                        // Mirrors the DittaCg18 setter, including assigning the field before
                        // updating the key so the key's write-back stops on the equality check.
                        if(!Object.Equals(value, _numregCo99) && Parent == null)
                        {
                            OnPropertyChanging("NumregCo99");
                            _numregCo99 = value;                                            
                            CurrentKey.NumregCo99 = value;                                            
                            OnPropertyChanged("NumregCo99");                                                
                        } 
                       else 
                       {
						 _numregCo99 = value;
                       }
                    }
                }
		#endregion Public properties

		#region Public methods

        /// <summary>
        /// Casts the base key; if that key was not produced by the CreateKey overrides below, the
        /// cast throws InvalidCastException.
        /// </summary>
        public DocumentoTestataProgettiMGKey CurrentKey
        {
            get { return (DocumentoTestataProgettiMGKey)((IEntityWithKey)this).CurrentKey; }
        }

        [DataMember]
        public DocumentoTestataMG Parent
        {
            // The "as" cast yields null when the parent entity is missing or of another type, and
            // in either case the key getters fall back to the local fields.
            get { return ((IEntity)this).ParentEntity as DocumentoTestataMG; }
            internal set
            {
                if (!Object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    // Changing fires before the parent is swapped, so listeners still see the old
                    // parent.
                    OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    // Detaching with null copies nothing, so the local fields keep the values from
                    // the last attach and the key then reads those.
                    if(value != null)
                    {
                        // Parent is already non-null here, so these private setters take their
                        // silent branch: the snapshot is stored with no notifications and no key
                        // update.
                        DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
                        NumregCo99 = (string)Parent.GetPropertyValue("NumReg");
                    }
                                         
                    OnPropertyChanged("Parent");
                }
            }
        }


        public override bool Equals(object obj)
        {
            // The direct cast below relies on base.Equals having rejected null and objects of
            // other types; anything else reaching it would throw.
            if (!base.Equals(obj))
                return false;

            DocumentoTestataProgettiMG other = (DocumentoTestataProgettiMG)obj;

            // Compares the effective key values, which are the parent's when attached, so two
            // entities under the same parent compare equal on key.
            if (!Object.Equals(DittaCg18, other.DittaCg18))
                return false;
            if (!Object.Equals(NumregCo99, other.NumregCo99))
                return false;
			if (!CustomEqualityEvaluationForAddedItems(other))
				return false;

            // Lascio l'hook per permettere l'override hand made dell'Equals in seguito ad eventuali campi chiave aggiunti
            ICanExtendEntityEquals<DocumentoTestataProgettiMG> extendableThis = this as ICanExtendEntityEquals<DocumentoTestataProgettiMG>;
            // Entities that implement the extension interface can add further key fields to the
            // comparison; without it, a matching two-part key means equal.
            if(extendableThis == null)
                return true;
            else
                return extendableThis.ExtendEquals(other);
        }

        public override int GetHashCode()
        {
            // XOR of the two key hashes, with null NumregCo99 contributing 0; since the values
            // come from the parent when attached, attaching or changing the key alters the hash,
            // so it must not happen while the entity sits in a hashed collection.
            int hashCode =  DittaCg18.GetHashCode() ^ 
							(NumregCo99 != null ? NumregCo99.GetHashCode() : 0);

            // Lascio l'hook per permettere l'override hand made dell'Equals in seguito ad eventuali campi chiave aggiunti
            ICanExtendEntityEquals<DocumentoTestataProgettiMG> extendableThis = this as ICanExtendEntityEquals<DocumentoTestataProgettiMG>;
            // The extension hash is folded in only when the extension interface is implemented,
            // matching the Equals hook so equal entities still hash alike.
            if(extendableThis == null)
                return hashCode;
            else
                return hashCode ^ extendableThis.ExtendGetHashCode();
        }

        public static bool operator==(DocumentoTestataProgettiMG obj, DocumentoTestataProgettiMG other)
        {
            // Casting to object avoids calling this operator again; two nulls compare equal, and
            // null against a non-null entity does not.
            if((object)obj != null)
                return obj.Equals(other);
            return (object)other == null;
        }

        public static bool operator!=(DocumentoTestataProgettiMG obj, DocumentoTestataProgettiMG other)
        {
            // Defined through == so both operators always agree, including the null cases.
            return !(obj == other);
        }

    

        public override IEntityKey CreateKey()
        {
            // Produces a key with no owning entity, whose properties use only its own fields.
            return new DocumentoTestataProgettiMGKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Produces a key bound to the given entity, so its properties read and write through
            // that entity; the cast throws for any other entity type.
            return new DocumentoTestataProgettiMGKey((DocumentoTestataProgettiMG)currentEntity);
        }
		#endregion

        /// <summary>
        /// Chiave dell'entità DocumentoTestataProgettiMG
        /// </summary>
        [DataContract(IsReference = true)]
        public class DocumentoTestataProgettiMGKey : BaseKey
        {
            /// <summary>
            /// Unowned key used where no entity exists yet; its values live only in its private
            /// fields.
            /// </summary>
            public DocumentoTestataProgettiMGKey(){}
        
            /// <summary>
            /// The base constructor receives the entity, which the properties below then reach as
            /// EntityOwner.
            /// </summary>
            public DocumentoTestataProgettiMGKey(DocumentoTestataProgettiMG currentEntity) : base(currentEntity) { }

            #region Public properties
            [DataMember()]
            public decimal DittaCg18
            {
                get 
				{
					// With an owner, the owner's effective value is returned, so the key follows
					// the parent when the owner is attached.
					return (EntityOwner != null) ? ((DocumentoTestataProgettiMG)EntityOwner).DittaCg18 : _dittaCg18;
				}
                set 
                {
                    // The local copy is always updated, so it stays valid if the key later loses
                    // its owner.
                    _dittaCg18 = value;
                    // Writing to the owner runs its private setter, which calls back into this
                    // setter once; the owner's equality check ends that cycle.
                    if (EntityOwner != null)
                    {
                        ((DocumentoTestataProgettiMG)EntityOwner).DittaCg18 = value;
                    }
                }
            }
            /// <summary>
            /// Backing value used only when the key has no owner.
            /// </summary>
            private decimal _dittaCg18;
            [DataMember()]
            public string NumregCo99
            {
                get 
				{
					return (EntityOwner != null) ? ((DocumentoTestataProgettiMG)EntityOwner).NumregCo99 : _numregCo99;
				}
                // Same write-through as DittaCg18, with the owner's NumregCo99 setter ending the
                // round trip.
                set 
                {
                    _numregCo99 = value;
                    if (EntityOwner != null)
                    {
                        ((DocumentoTestataProgettiMG)EntityOwner).NumregCo99 = value;
                    }
                }
            }
            /// <summary>
            /// Backing value used only when the key has no owner.
            /// </summary>
            private string _numregCo99;
            #endregion
        }

		#region DatabaseInformations

        /// <summary>
        /// Informazioni sul database
        /// </summary>
		public static class DatabaseInformations
		{
            /// <summary>
            /// Nome della tabella
            /// </summary>
			public const string TableName = "DO24_DOCTESTAPROGE";
                    /// <summary>
                    /// Column names of the table, one per mapped property and named after it, for
                    /// building queries without hard-coded strings.
                    /// </summary>
                    public const string CausmgoMgfo = "DO24_CAUSMGO_MGFO";
                    public const string CodCommessa = "DO24_CODCOMMESSA";
                    public const string CodDipPd06 = "DO24_CODDIP_PD06";
                    public const string CodProgcol = "DO24_CODPROGCOL";
                    public const string CodProgetto = "DO24_CODPROGETTO";
                    public const string CodScommessa = "DO24_CODSCOMMESSA";
                    public const string CodSprogcol = "DO24_CODSPROGCOL";
                    public const string CodSprogetto = "DO24_CODSPROGETTO";
                    public const string DittaCg18 = "DO24_DITTA_CG18";
                    public const string NodorifcolPd0c = "DO24_NODORIFCOL_PD0C";
                    public const string NodorifPd0c = "DO24_NODORIF_PD0C";
                    public const string NumregCo99 = "DO24_NUMREG_CO99";
		}

		#endregion DatabaseInformations

		#region Informations

        /// <summary>
        /// Informazioni di BaseEntity
        /// </summary>
		public static class Informations
		{
            /// <summary>
            /// Nome dell'entità
            /// </summary>
            public const string EntityName = "DocumentoTestataProgettiMG";
            /// <summary>
            /// Nome della collezione in cui l'entità viene raggruppata nel modello
            /// </summary>
			public	const	string	EntitySetName	=	"DocumentoTestataProgettiMGSet";
                    /// <summary>
                    /// Property names used for change notifications and model lookups; each must
                    /// match the string passed to OnPropertyChanging and OnPropertyChanged.
                    /// </summary>
                    public const string CausmgoMgfo = "CausmgoMgfo";
                    public const string CodCommessa = "CodCommessa";
                    public const string CodDipPd06 = "CodDipPd06";
                    public const string CodProgcol = "CodProgcol";
                    public const string CodProgetto = "CodProgetto";
                    public const string CodScommessa = "CodScommessa";
                    public const string CodSprogcol = "CodSprogcol";
                    public const string CodSprogetto = "CodSprogetto";
                    public const string DittaCg18 = "DittaCg18";
                    public const string NodorifcolPd0c = "NodorifcolPd0c";
                    public const string NodorifPd0c = "NodorifPd0c";
                    public const string NumregCo99 = "NumregCo99";
					/// <summary>
					/// Parent has no database column, so it appears here but not among the column
					/// names.
					/// </summary>
					public const string Parent = "Parent";
		}

		#endregion Informations
	}
}
