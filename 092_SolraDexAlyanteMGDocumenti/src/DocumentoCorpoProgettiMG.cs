/*
 * Defines a project-detail row that belongs to a document body row (DocumentoCorpoMG) and maps its
 * properties to the DO41_DOCCORPOPROGE columns. Its key is three parts (DittaCg18, NumregCo99,
 * ProgRiga). While a Parent is attached, the key getters read those values live from the parent
 * through GetPropertyValue; without a Parent they fall back to locally stored fields. Setting
 * Parent copies the parent's values into those fields, and the nested key class reads and writes
 * through to the owning entity. Equality and hashing use only the three key parts plus any
 * optional extension the entity provides.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;

#region Required namespaces
using SolraDex.AlyCE.DomainModel.Validations;
#endregion

namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// Entity with a typed key. IsReference = true lets DataContractSerializer keep shared
    /// references and cycles instead of duplicating objects.
    /// </summary>
    [MetadataType(typeof(DocumentoCorpoProgettiMG_Validations))]
    [DataContract(IsReference = true), Serializable]
    public class DocumentoCorpoProgettiMG: BaseEntity, IEntityWithTypedKey<DocumentoCorpoProgettiMG.DocumentoCorpoProgettiMGKey>
    {
        /// <summary>
        /// Runs once before the type is first used. It registers a provider so that
        /// TypeDescriptor-based consumers see the attributes declared on
        /// DocumentoCorpoProgettiMG_Validations as if they were on this class; the MetadataType
        /// attribute alone does not make TypeDescriptor see them.
        /// </summary>
        static DocumentoCorpoProgettiMG()
        {            
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoProgettiMG), typeof(DocumentoCorpoProgettiMG_Validations)), typeof(DocumentoCorpoProgettiMG));
        }
        /// <summary>
        /// Database column names, one per mapped property, for the table in TableName. Each
        /// constant shares its name with the matching entry in Informations, which pairs a property
        /// with its column.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "DO41_DOCCORPOPROGE";
            public const string AttivitaPd0d = "DO41_ATTIVITA_PD0D";
            public const string CodCommessa = "DO41_CODCOMMESSA";
            public const string CodDipPd06 = "DO41_CODDIP_PD06";
            public const string CodProgcol = "DO41_CODPROGCOL";
            public const string CodProgetto = "DO41_CODPROGETTO";
            public const string CodScommessa = "DO41_CODSCOMMESSA";
            public const string CodSprogcol = "DO41_CODSPROGCOL";
            public const string CodSprogetto = "DO41_CODSPROGETTO";
            public const string DittaCg18 = "DO41_DITTA_CG18";
            public const string IdartepuVc02 = "DO41_IDARTEPU_VC02";
            public const string IdattrezzaturaVc02 = "DO41_IDATTREZZATURA_VC02";
            public const string Idmedia = "DO41_IDMEDIA";
            public const string NodoPd0c = "DO41_NODO_PD0C";
            public const string NodorifcolPd0c = "DO41_NODORIFCOL_PD0C";
            public const string NodorifPd0c = "DO41_NODORIF_PD0C";
            public const string NumregCo99 = "DO41_NUMREG_CO99";
            public const string ProgRiga = "DO41_PROGRIGA";
            public const string SpesaPd64 = "DO41_SPESA_PD64";
        }
        
        /// <summary>
        /// Property-name strings for the entity, plus its entity and set names. These are the same
        /// strings passed to OnPropertyChanging and OnPropertyChanged below.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "DocumentoCorpoProgettiMG";
            public const string EntitySetName = "DocumentoCorpoProgettiMGSet";
            public const string AttivitaPd0d = "AttivitaPd0d";
            public const string CodCommessa = "CodCommessa";
            public const string CodDipPd06 = "CodDipPd06";
            public const string CodProgcol = "CodProgcol";
            public const string CodProgetto = "CodProgetto";
            public const string CodScommessa = "CodScommessa";
            public const string CodSprogcol = "CodSprogcol";
            public const string CodSprogetto = "CodSprogetto";
            public const string DittaCg18 = "DittaCg18";
            public const string IdartepuVc02 = "IdartepuVc02";
            public const string IdattrezzaturaVc02 = "IdattrezzaturaVc02";
            public const string Idmedia = "Idmedia";
            public const string NodoPd0c = "NodoPd0c";
            public const string NodorifcolPd0c = "NodorifcolPd0c";
            public const string NodorifPd0c = "NodorifPd0c";
            public const string NumregCo99 = "NumregCo99";
            public const string ProgRiga = "ProgRiga";
            public const string SpesaPd64 = "SpesaPd64";
            /// <summary>
            /// Parent has no column in DatabaseInformations: it is a navigation to the owning
            /// DocumentoCorpoMG, not a stored value.
            /// </summary>
            public const string Parent = "Parent";
        }

        #region Properties

        private string _attivitaPd0d;
        [DataMember()]
        [MaxTextLength(25)]
        public string AttivitaPd0d
        {
            get { return _attivitaPd0d; }
            // Every plain property follows this pattern. Assigning an equal value (object.Equals,
            // so null to null or the same string content) raises no notifications. Otherwise
            // OnPropertyChanging fires before the field changes, so handlers can still read the
            // old value, and OnPropertyChanged fires after it.
            set
            {
                if (!object.Equals(value, _attivitaPd0d))
                {
                    this.OnPropertyChanging("AttivitaPd0d");
                    _attivitaPd0d = value;
                    this.OnPropertyChanged("AttivitaPd0d");
                 }
            }
        }

        private string _codCommessa;
        [MaxTextLength(25)]
        [DataMember()]
        public string CodCommessa
        {
            get { return _codCommessa; }
            set
            {
                if (!object.Equals(value, _codCommessa))
                {
                    this.OnPropertyChanging("CodCommessa");
                    _codCommessa = value;
                    this.OnPropertyChanged("CodCommessa");
                 }
            }
        }

        private string _codDipPd06;
        [DataMember()]
        [MaxTextLength(5)]
        public string CodDipPd06
        {
            get { return _codDipPd06; }
            set
            {
                if (!object.Equals(value, _codDipPd06))
                {
                    this.OnPropertyChanging("CodDipPd06");
                    _codDipPd06 = value;
                    this.OnPropertyChanged("CodDipPd06");
                 }
            }
        }

        private string _codProgcol;
        [MaxTextLength(25)]
        [DataMember()]
        public string CodProgcol
        {
            get { return _codProgcol; }
            set
            {
                if (!object.Equals(value, _codProgcol))
                {
                    this.OnPropertyChanging("CodProgcol");
                    _codProgcol = value;
                    this.OnPropertyChanged("CodProgcol");
                 }
            }
        }

        private string _codProgetto;
        [DataMember()]
        [MaxTextLength(25)]
        public string CodProgetto
        {
            get { return _codProgetto; }
            set
            {
                if (!object.Equals(value, _codProgetto))
                {
                    this.OnPropertyChanging("CodProgetto");
                    _codProgetto = value;
                    this.OnPropertyChanged("CodProgetto");
                 }
            }
        }

        /// <summary>
        /// Nullable, so a null value is distinct from zero, and setting null over null is a no-op
        /// by the equality check.
        /// </summary>
        private decimal? _codScommessa;
        [DataMember()]
        [WellFormedNumber(4, 0)]
        public decimal? CodScommessa
        {
            get { return _codScommessa; }
            set
            {
                if (!object.Equals(value, _codScommessa))
                {
                    this.OnPropertyChanging("CodScommessa");
                    _codScommessa = value;
                    this.OnPropertyChanged("CodScommessa");
                 }
            }
        }

        private decimal? _codSprogcol;
        [WellFormedNumber(4, 0)]
        [DataMember()]
        public decimal? CodSprogcol
        {
            get { return _codSprogcol; }
            set
            {
                if (!object.Equals(value, _codSprogcol))
                {
                    this.OnPropertyChanging("CodSprogcol");
                    _codSprogcol = value;
                    this.OnPropertyChanged("CodSprogcol");
                 }
            }
        }

        private decimal? _codSprogetto;
        [DataMember()]
        [WellFormedNumber(4, 0)]
        public decimal? CodSprogetto
        {
            get { return _codSprogetto; }
            set
            {
                if (!object.Equals(value, _codSprogetto))
                {
                    this.OnPropertyChanging("CodSprogetto");
                    _codSprogetto = value;
                    this.OnPropertyChanged("CodSprogetto");
                 }
            }
        }

        /// <summary>
        /// First key part. It is internal with a private setter, so only this class and its nested
        /// key class can assign it.
        /// </summary>
        private decimal _dittaCg18;
        [DataMember()]
        [WellFormedNumber(5, 0)]
        [Mandatory()]
        internal decimal DittaCg18
        {
            // With a Parent the value always comes from the parent's "Ditta" property and the
            // field is ignored. The cast unboxes, so the parent must return a boxed decimal: a
            // null or another numeric type throws. Without a Parent the stored field is returned.
            get { if (Parent != null) { decimal val = (decimal)Parent.GetPropertyValue("Ditta"); } return (Parent != null ? (decimal)Parent.GetPropertyValue("Ditta") : _dittaCg18); }
            private set
            {
                // The notifying path runs only when the value changes and no Parent is attached.
                // Detached entities therefore keep their key in sync and raise change events,
                // while attached ones just record the value.
                if (!object.Equals(value, _dittaCg18) && Parent == null)
                {
                    this.OnPropertyChanging("DittaCg18"); _dittaCg18 = value;                        
                    // Mirrors the new value into the typed key. If that key's owner is this
                    // entity, the key setter calls back into this setter. The value now equals the
                    // field, so the else branch ends the round trip without recursion.
                    this.CurrentKey.DittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
                else
                {
                    // Reached when the value is unchanged or a Parent is attached. It stores
                    // silently, with no events and no key update. This is how the Parent setter
                    // snapshots the parent's values.
                    _dittaCg18 = value;
                }
            }
        }

        /// <summary>
        /// Nullable int rather than decimal. Comparisons in the setter therefore use boxed int
        /// equality, so 5 and 5 match but an int never equals a decimal.
        /// </summary>
        private int? _idartepuVc02;
        [WellFormedNumber(10, 0)]
        [DataMember()]
        public int? IdartepuVc02
        {
            get { return _idartepuVc02; }
            set
            {
                if (!object.Equals(value, _idartepuVc02))
                {
                    this.OnPropertyChanging("IdartepuVc02");
                    _idartepuVc02 = value;
                    this.OnPropertyChanged("IdartepuVc02");
                 }
            }
        }

        private int? _idattrezzaturaVc02;
        [DataMember()]
        [WellFormedNumber(10, 0)]
        public int? IdattrezzaturaVc02
        {
            get { return _idattrezzaturaVc02; }
            set
            {
                if (!object.Equals(value, _idattrezzaturaVc02))
                {
                    this.OnPropertyChanging("IdattrezzaturaVc02");
                    _idattrezzaturaVc02 = value;
                    this.OnPropertyChanged("IdattrezzaturaVc02");
                 }
            }
        }

        private decimal? _idmedia;
        [DataMember()]
        [WellFormedNumber(12, 0)]
        public decimal? Idmedia
        {
            get { return _idmedia; }
            set
            {
                if (!object.Equals(value, _idmedia))
                {
                    this.OnPropertyChanging("Idmedia");
                    _idmedia = value;
                    this.OnPropertyChanged("Idmedia");
                 }
            }
        }

        private string _nodoPd0c;
        [MaxTextLength(25)]
        [DataMember()]
        public string NodoPd0c
        {
            get { return _nodoPd0c; }
            set
            {
                if (!object.Equals(value, _nodoPd0c))
                {
                    this.OnPropertyChanging("NodoPd0c");
                    _nodoPd0c = value;
                    this.OnPropertyChanged("NodoPd0c");
                 }
            }
        }

        private string _nodorifcolPd0c;
        [DataMember()]
        [MaxTextLength(25)]
        public string NodorifcolPd0c
        {
            get { return _nodorifcolPd0c; }
            set
            {
                if (!object.Equals(value, _nodorifcolPd0c))
                {
                    this.OnPropertyChanging("NodorifcolPd0c");
                    _nodorifcolPd0c = value;
                    this.OnPropertyChanged("NodorifcolPd0c");
                 }
            }
        }

        private string _nodorifPd0c;
        [DataMember()]
        [MaxTextLength(25)]
        public string NodorifPd0c
        {
            get { return _nodorifPd0c; }
            set
            {
                if (!object.Equals(value, _nodorifPd0c))
                {
                    this.OnPropertyChanging("NodorifPd0c");
                    _nodorifPd0c = value;
                    this.OnPropertyChanged("NodorifPd0c");
                 }
            }
        }

        /// <summary>
        /// Second key part, same rules as DittaCg18: stored locally only while detached, otherwise
        /// read from the parent.
        /// </summary>
        private string _numregCo99;
        [MaxTextLength(12)]
        [DataMember()]
        [Mandatory()]
        internal string NumregCo99
        {
            // With a Parent attached, the value comes from the parent's "NumReg" property as a
            // string. A null there is returned as null rather than throwing, unlike the decimal
            // key parts.
            get { if (Parent != null) { string val = (string)Parent.GetPropertyValue("NumReg"); } return (Parent != null ? (string)Parent.GetPropertyValue("NumReg") : _numregCo99); }
            private set
            {
                if (!object.Equals(value, _numregCo99) && Parent == null)
                {
                    this.OnPropertyChanging("NumregCo99"); _numregCo99 = value;                        
                    this.CurrentKey.NumregCo99 = value;
                    this.OnPropertyChanged("NumregCo99");
                }
                else
                {
                    _numregCo99 = value;
                }
            }
        }

        /// <summary>
        /// Third key part, same detached/attached rules as DittaCg18.
        /// </summary>
        private decimal _progRiga;
        [DataMember()]
        [WellFormedNumber(6, 0)]
        [Mandatory()]
        internal decimal ProgRiga
        {
            // Reads the parent's property named "ProgrRiga", spelled as it stands here, and
            // unboxes it to decimal.
            get { if (Parent != null) { decimal val = (decimal)Parent.GetPropertyValue("ProgrRiga"); } return (Parent != null ? (decimal)Parent.GetPropertyValue("ProgrRiga") : _progRiga); }
            private set
            {
                if (!object.Equals(value, _progRiga) && Parent == null)
                {
                    this.OnPropertyChanging("ProgRiga"); _progRiga = value;                        
                    this.CurrentKey.ProgRiga = value;
                    this.OnPropertyChanged("ProgRiga");
                }
                else
                {
                    _progRiga = value;
                }
            }
        }

        private string _spesaPd64;
        [DataMember()]
        [MaxTextLength(25)]
        public string SpesaPd64
        {
            get { return _spesaPd64; }
            set
            {
                if (!object.Equals(value, _spesaPd64))
                {
                    this.OnPropertyChanging("SpesaPd64");
                    _spesaPd64 = value;
                    this.OnPropertyChanged("SpesaPd64");
                 }
            }
        }
        /// <summary>
        /// Hides the base CurrentKey with the typed key. The cast requires that the key held by the
        /// entity is a DocumentoCorpoProgettiMGKey.
        /// </summary>
        public new DocumentoCorpoProgettiMGKey CurrentKey
        {
            get { return (DocumentoCorpoProgettiMGKey)((IEntityWithKey)this).CurrentKey; }
        }
        /// <summary>
        /// Owning body row, stored in IEntity.ParentEntity. Reading it yields null if the stored
        /// parent is some other type, because of the as cast.
        /// </summary>
        [DataMember()]
        public DocumentoCorpoMG Parent
        {
            get { return ((IEntity)this).ParentEntity as DocumentoCorpoMG; }
            internal set
            {
                // Reassigning the same parent does nothing, so no events fire and no values are
                // recopied.
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    this.OnPropertyChanging("Parent");                    
                    ((IEntity)this).ParentEntity = value;
                    // Clearing the parent copies nothing. The three fields keep the last copied
                    // values, so after detaching, the key getters return what the former parent
                    // held.
                    if (value != null)
                    {
                        // Parent is already set at this point, so each private setter takes its
                        // silent else branch. The parent's current Ditta, NumReg and ProgrRiga are
                        // cached in the fields without key updates or change events.
                        this.DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
                        this.NumregCo99 = (string)Parent.GetPropertyValue("NumReg");
                        this.ProgRiga = (decimal)Parent.GetPropertyValue("ProgrRiga");
                    }
                    this.OnPropertyChanged("Parent");
                }
            }
        }
        #endregion
        #region EqualsAndHashCode

        /// <summary>
        /// base.Equals runs first, and a false there short-circuits everything. Only then are the
        /// key parts, the added-item rule and any extension compared.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
            {
                return false;
            }

            // The direct cast relies on base.Equals having accepted obj.
            DocumentoCorpoProgettiMG other = (DocumentoCorpoProgettiMG)obj;
            // Compares the getters, not the fields. Two rows attached to parents with the same
            // Ditta, NumReg and ProgrRiga are equal even if their cached fields differ.
            if (!object.Equals(this.DittaCg18, other.DittaCg18) || !object.Equals(this.NumregCo99, other.NumregCo99) || !object.Equals(this.ProgRiga, other.ProgRiga))
            {
                return false;
            }
            // Final base-defined check for items in the added state, applied only after the key
            // parts match.
            if (!base.CustomEqualityEvaluationForAddedItems(other)) 
            {
                return false;
            }

            // Only when the entity also implements ICanExtendEntityEquals does ExtendEquals get a
            // vote; otherwise the key match is enough.
            ICanExtendEntityEquals<DocumentoCorpoProgettiMG> _ee = this as ICanExtendEntityEquals<DocumentoCorpoProgettiMG>;
            return (_ee == null ? true : _ee.ExtendEquals(other));
        }
        
        public override int GetHashCode()
        {
            // Combines the same three key parts that Equals compares, so equal key values give
            // equal hashes. A null NumregCo99 contributes 0. Because the getters follow Parent,
            // attaching or changing the parent can change the hash of the same object.
            int hashCode = this.DittaCg18.GetHashCode() ^ (this.NumregCo99 != null ? this.NumregCo99.GetHashCode() : 0) ^ this.ProgRiga.GetHashCode();

            ICanExtendEntityEquals<DocumentoCorpoProgettiMG> _ee = this as ICanExtendEntityEquals<DocumentoCorpoProgettiMG>;
            // The extension hash is mixed in only when the extension is present, mirroring Equals.
            return (_ee == null ? hashCode : hashCode ^ _ee.ExtendGetHashCode());
        }        
        /// <summary>
        /// The object casts avoid recursing into this operator. A null left side is equal only to a
        /// null right side; otherwise Equals decides.
        /// </summary>
        public static bool operator ==(DocumentoCorpoProgettiMG obj, DocumentoCorpoProgettiMG other)
        {
            if ((object)obj != null) return obj.Equals(other); else return (object)other == null;
        }
        /// <summary>
        /// Defined as the exact negation of ==, so both operators always agree.
        /// </summary>
        public static bool operator !=(DocumentoCorpoProgettiMG obj, DocumentoCorpoProgettiMG other)
        {
            return !(obj == other);
        }
        #endregion
        /// <summary>
        /// Creates an empty key with no owning entity, so its parts are read from the key's own
        /// fields.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new DocumentoCorpoProgettiMGKey();
        }
        /// <summary>
        /// Creates a key bound to the given entity. The cast throws InvalidCastException for any
        /// other entity type.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new DocumentoCorpoProgettiMGKey((DocumentoCorpoProgettiMG)currentEntity);
        }
        #region DocumentoCorpoProgettiMGKey
        /// <summary>
        /// Typed key nested in the entity so it can call the entity's private key setters.
        /// </summary>
        [DataContract(IsReference = true), Serializable]
        public class DocumentoCorpoProgettiMGKey: BaseKey
        {
            public DocumentoCorpoProgettiMGKey() : base() { }
            /// <summary>
            /// Owner-bound constructor; the base stores the entity as EntityOwner.
            /// </summary>
            public DocumentoCorpoProgettiMGKey(DocumentoCorpoProgettiMG currentEntity): base(currentEntity) { }
            private decimal _dittaCg18;
            [DataMember()]
            public decimal DittaCg18
            {
                // When an owner is set, the key has no value of its own to read: it returns the
                // owner's live value, which may itself come from the owner's Parent. The private
                // field is used only for a detached key.
                get { return (this.EntityOwner != null ? ((DocumentoCorpoProgettiMG)this.EntityOwner).DittaCg18 : _dittaCg18); }
                set
                {
                   _dittaCg18 = value;
                   // Writes both the key field and the owner. The owner's setter ignores the
                   // notifying path while a Parent is attached, and only stores the field.
                   if (this.EntityOwner != null) ((DocumentoCorpoProgettiMG)this.EntityOwner).DittaCg18 = value;
                }
            }
            private string _numregCo99;
            [DataMember()]
            public string NumregCo99
            {
                // Same read-through rule for the second key part; a detached key returns its own
                // stored string.
                get { return (this.EntityOwner != null ? ((DocumentoCorpoProgettiMG)this.EntityOwner).NumregCo99 : _numregCo99); }
                set
                {
                   _numregCo99 = value;
                   // Propagates to the owner's private setter, which for a detached owner raises
                   // change events and mirrors the value back into CurrentKey.
                   if (this.EntityOwner != null) ((DocumentoCorpoProgettiMG)this.EntityOwner).NumregCo99 = value;
                }
            }
            private decimal _progRiga;
            [DataMember()]
            public decimal ProgRiga
            {
                // Same read-through rule for the third key part.
                get { return (this.EntityOwner != null ? ((DocumentoCorpoProgettiMG)this.EntityOwner).ProgRiga : _progRiga); }
                set
                {
                   _progRiga = value;
                   // Propagates to the owner like the other key parts, so the key and a detached
                   // entity stay in step.
                   if (this.EntityOwner != null) ((DocumentoCorpoProgettiMG)this.EntityOwner).ProgRiga = value;
                }
            }
         }
        #endregion
    }
}
