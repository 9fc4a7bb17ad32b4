/*
 * Models one node record as a change-tracking entity. Each property setter compares the new value
 * with the stored one, and only on a real change does it raise OnPropertyChanging, write the field
 * and raise OnPropertyChanged, using names from the Informations constants. Two key parts,
 * CodProgPd68 and DittaCg18, are read live from a ProgettoPD parent when there is one and fall
 * back to local copies otherwise. The nested NodoPDKey reads and writes the three key parts
 * through its owning entity. A single PubblicazioneAttualeCO child can be attached, which copies
 * its Guid into Pd0cGuid, or cleared, which parks the old child for GetRemovableEntities. Equality
 * and hashing rest on the three key parts plus optional extensions.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.CO_Extendibility;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    /// <summary>
    /// DataContract with IsReference = true makes DataContractSerializer keep object identity, so
    /// the Parent and PubblicazioneAttualeCO links serialize as references rather than duplicate
    /// copies. MetadataType names NodoPD_Validations as the metadata class, which the static
    /// constructor also registers with TypeDescriptor.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(NodoPD_Validations))]
    public class NodoPD : BaseEntity,IEntityWithTypedKey<NodoPD.NodoPDKey>,
SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale
{
    /// <summary>
    /// Supplies the entity code through a ref parameter. The EntityCode getter passes in 0 and
    /// returns whatever this method leaves, which as written is always 51.
    /// </summary>
    private void PreGet_EntityCode(ref int entityCode)
    {
        entityCode = 51;    
    }

    /// <summary>
    /// Runs from the public constructor, so each new NodoPD starts with a fresh Guid rather than
    /// Guid.Empty. It goes through the Pd0cGuid setter, so change notifications already fire during
    /// construction. Attaching a PubblicazioneAttualeCO later replaces this Guid with the child's.
    /// </summary>
    private void PartialConstructor()
    {
        Pd0cGuid = Guid.NewGuid();
    }

        #region Property Fields
        /// <summary>
        /// Backing fields for the properties below, written only by their setters or by the
        /// parent-aware paths. The non-nullable numeric and byte fields start at 0 and cannot hold
        /// "no value". The decimal? and DateTime? fields start as null.
        /// </summary>
        private string _alivaCg28;
        private string _alivacompCg28;
        private string _alivaridCg28;
        private string _classeaPd1f;
        private string _classebPd1g;
        private string _classecPd1h;
        private string _cmeacqesCg24;
        private string _cmeacqitCg24;
        private string _cmevenesCg24;
        private string _cmevenitCg24;
        /// <summary>
        /// One of the three key parts. The NodoPDKey getter reads it through the entity, not
        /// through a copy in the key.
        /// </summary>
        private string _codNodo;
        /// <summary>
        /// Read only while the entity has no ProgettoPD parent. With such a parent, the getter
        /// ignores this field and reads the parent, though the Parent setter still copies the
        /// parent's value here as a fallback.
        /// </summary>
        private string _codProgPd68;
        private string _contoantattCg24;
        private string _contoantpasCg24;
        private string _contoattCg24;
        private string _contopasCg24;
        private decimal? _costoeffettivo;
        private decimal? _costoordinato;
        private decimal? _costoprevcalc;
        private decimal? _costoprevman;
        private string _creacqesCg24;
        private string _creacqitCg24;
        private string _crevenesCg24;
        private string _crevenitCg24;
        private DateTime? _datafineff;
        private DateTime? _datafinpian;
        private DateTime? _datafinprev;
        private DateTime? _datainizeff;
        private DateTime? _datainizpian;
        private DateTime? _datainizprev;
        private string _descr;
        private string _descrestesa;
        /// <summary>
        /// Same arrangement as _codProgPd68: a fallback copy that the DittaCg18 getter returns only
        /// when Parent is not a ProgettoPD.
        /// </summary>
        private decimal _dittaCg18;
        private decimal? _duratagg;
        private string _esclst1Mg82;
        private string _esclst2Mg82;
        private string _esclst3Mg82;
        private string _esclst4Mg82;
        private byte _flgContribinteg;
        private byte _flgContribprev;
        private decimal? _flgEsclscpiede;
        private decimal? _flgIvacomp;
        private decimal _flgIvarid;
        private byte _flgRitacc;
        private decimal? _ggattesa;
        private decimal? _ggcoda;
        private decimal? _idmediaCg99;
        private int _idprov;
        private decimal? _impeff;
        private decimal? _impord;
        private decimal _importo;
        private decimal? _importoval;
        private decimal? _impprevcalc;
        private decimal _indCalcprezzo;
        private byte _indCosmannodi;
        private decimal _indStato;
        /// <summary>
        /// Seeded by PartialConstructor and overwritten from the attached PubblicazioneAttualeCO's
        /// Guid. Also exposed through the IWithPubblicazioneAttuale Guid member.
        /// </summary>
        private Guid _pd0cGuid;
        private decimal? _perccompl;
        private decimal? _percmargine;
        private byte _provccalcnodi;
        private byte _provrcalcnodi;
        private string _statoPd1e;
        private string _tipoPd1d;
        private string _valutaCg08;
            #endregion

            #region Validable Properties
            /// <summary>
            /// Mandatory and MaxTextLength are declarative checks read by the validation layer; the
            /// setter itself accepts any string. object.Equals on strings is ordinal and
            /// case-sensitive, so changing "ab" to "AB" raises both notifications, while assigning
            /// the current value raises nothing. null and an empty string also count as different
            /// values.
            /// </summary>
            [MaxTextLength(4)]
            [Mandatory]
            [DataMember]
    		public string AlivaCg28
    		{
    		    get
    		    {
                    return _alivaCg28;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _alivaCg28))
                    {
                        // OnPropertyChanging runs before the field is written and
                        // OnPropertyChanged after it, so listeners see the old value first and the
                        // new one second. Every simple property below keeps this same three-step
                        // order.
                        OnPropertyChanging(Informations.AlivaCg28);        
                        _alivaCg28 = value;
                        OnPropertyChanged(Informations.AlivaCg28);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same shape as AlivaCg28 but without Mandatory, so a null value is not flagged by
            /// that attribute.
            /// </summary>
            [MaxTextLength(4)]
            [DataMember]
    		public string AlivacompCg28
    		{
    		    get
    		    {
                    return _alivacompCg28;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _alivacompCg28))
                    {
                        OnPropertyChanging(Informations.AlivacompCg28);        
                        _alivacompCg28 = value;
                        OnPropertyChanged(Informations.AlivacompCg28);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Third member of the AlivaCg28 group and optional like AlivacompCg28. All three share
            /// the 4-character limit.
            /// </summary>
            [MaxTextLength(4)]
            [DataMember]
    		public string AlivaridCg28
    		{
    		    get
    		    {
                    return _alivaridCg28;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _alivaridCg28))
                    {
                        OnPropertyChanging(Informations.AlivaridCg28);        
                        _alivaridCg28 = value;
                        OnPropertyChanged(Informations.AlivaridCg28);
                    } 
   		    	}
   		    }
            /// <summary>
            /// First of three 10-character class codes (ClasseaPd1f, ClassebPd1g, ClassecPd1h).
            /// They differ only in their backing field and notification name.
            /// </summary>
            [DataMember]
            [MaxTextLength(10)]
    		public string ClasseaPd1f
    		{
    		    get
    		    {
                    return _classeaPd1f;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _classeaPd1f))
                    {
                        OnPropertyChanging(Informations.ClasseaPd1f);        
                        _classeaPd1f = value;
                        OnPropertyChanged(Informations.ClasseaPd1f);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Second of the three class codes. Its change-only-when-different rule matches
            /// ClasseaPd1f.
            /// </summary>
            [MaxTextLength(10)]
            [DataMember]
    		public string ClassebPd1g
    		{
    		    get
    		    {
                    return _classebPd1g;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _classebPd1g))
                    {
                        OnPropertyChanging(Informations.ClassebPd1g);        
                        _classebPd1g = value;
                        OnPropertyChanged(Informations.ClassebPd1g);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Third class code. Setting null over a stored code counts as a change and notifies.
            /// </summary>
            [DataMember]
            [MaxTextLength(10)]
    		public string ClassecPd1h
    		{
    		    get
    		    {
                    return _classecPd1h;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _classecPd1h))
                    {
                        OnPropertyChanging(Informations.ClassecPd1h);        
                        _classecPd1h = value;
                        OnPropertyChanged(Informations.ClassecPd1h);
                    } 
   		    	}
   		    }
            /// <summary>
            /// First of the 10-character codes with the Cg24 suffix. Each of them notifies only
            /// when the string actually differs from the stored one.
            /// </summary>
            [MaxTextLength(10)]
            [DataMember]
    		public string CmeacqesCg24
    		{
    		    get
    		    {
                    return _cmeacqesCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _cmeacqesCg24))
                    {
                        OnPropertyChanging(Informations.CmeacqesCg24);        
                        _cmeacqesCg24 = value;
                        OnPropertyChanged(Informations.CmeacqesCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string CmeacqitCg24
    		{
    		    get
    		    {
                    return _cmeacqitCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _cmeacqitCg24))
                    {
                        OnPropertyChanging(Informations.CmeacqitCg24);        
                        _cmeacqitCg24 = value;
                        OnPropertyChanged(Informations.CmeacqitCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string CmevenesCg24
    		{
    		    get
    		    {
                    return _cmevenesCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _cmevenesCg24))
                    {
                        OnPropertyChanging(Informations.CmevenesCg24);        
                        _cmevenesCg24 = value;
                        OnPropertyChanged(Informations.CmevenesCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string CmevenitCg24
    		{
    		    get
    		    {
                    return _cmevenitCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _cmevenitCg24))
                    {
                        OnPropertyChanging(Informations.CmevenitCg24);        
                        _cmevenitCg24 = value;
                        OnPropertyChanged(Informations.CmevenitCg24);
                    } 
   		    	}
   		    }
            /// <summary>
            /// CodNodo is one of the three key parts compared by Equals and mixed into GetHashCode.
            /// Unlike CodProgPd68 and DittaCg18, its setter does not push the value into
            /// CurrentKey; the key reads CodNodo live from its owner instead. Changing it while the
            /// entity sits in a HashSet or dictionary changes its hash.
            /// </summary>
            [MaxTextLength(25)]
            [Mandatory]
            [DataMember]
    		public string CodNodo
    		{
    		    get
    		    {
                    return _codNodo;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _codNodo))
                    {
                        OnPropertyChanging(Informations.CodNodo);        
                        _codNodo = value;
                        OnPropertyChanged(Informations.CodNodo);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Internal key part inherited from the parent project. With a ProgettoPD parent, the
            /// getter returns the parent's CodProg value on each read, so later changes on the
            /// parent show up here without any notification from this entity. Otherwise it returns
            /// the locally stored value.
            /// </summary>
            [MaxTextLength(25)]
            [DataMember]
            [Mandatory]
    		internal string CodProgPd68
    		{
    		    get
    		    {
                    if (Parent is ProgettoPD)
                    {
                         // The string cast requires the parent's CodProg value to be a string or
                         // null; any other type throws InvalidCastException.
                         return (string)((ProgettoPD)Parent).GetPropertyValue("CodProg");
                    }
    			    else
    			    {
                        return _codProgPd68;  
    			    }
   		    	}
   		    	// Private, so only this class and the nested NodoPDKey can assign it. Without a
   		    	// ProgettoPD parent, a real change notifies and is mirrored into CurrentKey. With
   		    	// such a parent, or when the value is unchanged, the else branch stores it
   		    	// silently.
   		    	private set
   		    	{
    			    if (!object.Equals(value, _codProgPd68) && !(Parent is ProgettoPD))
    			    {
                        OnPropertyChanging(Informations.CodProgPd68);    		        
                        // The field is assigned before CurrentKey is updated. If the key's owner
                        // is this entity, the key setter calls back into this property; the field
                        // already holds the value, so that call falls into the else branch and the
                        // round trip ends there.
                        _codProgPd68 = value;
                        CurrentKey.CodProgPd68 = value;
                        OnPropertyChanged(Informations.CodProgPd68);
    			    }
   			        else
   			        {
                        // Reached from the Parent setter. At that point ParentEntity is already
                        // the new ProgettoPD, so the copied value lands here with no notification
                        // and no key update. The copy becomes visible only if the parent is later
                        // removed.
                        _codProgPd68 = value;
   			        }
   		    	}	
   		    }
            /// <summary>
            /// First of four 10-character Conto codes. Each one notifies on change with its own
            /// Informations name.
            /// </summary>
            [MaxTextLength(10)]
            [DataMember]
    		public string ContoantattCg24
    		{
    		    get
    		    {
                    return _contoantattCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _contoantattCg24))
                    {
                        OnPropertyChanging(Informations.ContoantattCg24);        
                        _contoantattCg24 = value;
                        OnPropertyChanged(Informations.ContoantattCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string ContoantpasCg24
    		{
    		    get
    		    {
                    return _contoantpasCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _contoantpasCg24))
                    {
                        OnPropertyChanging(Informations.ContoantpasCg24);        
                        _contoantpasCg24 = value;
                        OnPropertyChanged(Informations.ContoantpasCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string ContoattCg24
    		{
    		    get
    		    {
                    return _contoattCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _contoattCg24))
                    {
                        OnPropertyChanging(Informations.ContoattCg24);        
                        _contoattCg24 = value;
                        OnPropertyChanged(Informations.ContoattCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string ContopasCg24
    		{
    		    get
    		    {
                    return _contopasCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _contopasCg24))
                    {
                        OnPropertyChanging(Informations.ContopasCg24);        
                        _contopasCg24 = value;
                        OnPropertyChanged(Informations.ContopasCg24);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Decimal comparison through object.Equals is numeric. Replacing 1.0 with 1.00
            /// therefore counts as unchanged: no notifications fire and the stored value keeps its
            /// old scale. WellFormedNumber(17,6) is also used on Costoordinato, Costoprevcalc,
            /// Costoprevman, Impeff, Impord, Importo and Impprevcalc.
            /// </summary>
            [WellFormedNumber(17,6)]
            [DataMember]
    		public decimal? Costoeffettivo
    		{
    		    get
    		    {
                    return _costoeffettivo;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _costoeffettivo))
                    {
                        OnPropertyChanging(Informations.Costoeffettivo);        
                        _costoeffettivo = value;
                        OnPropertyChanged(Informations.Costoeffettivo);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Nullable like Costoeffettivo. Going from null to a value, or from a value to null,
            /// counts as a change and notifies.
            /// </summary>
            [WellFormedNumber(17,6)]
            [DataMember]
    		public decimal? Costoordinato
    		{
    		    get
    		    {
                    return _costoordinato;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _costoordinato))
                    {
                        OnPropertyChanging(Informations.Costoordinato);        
                        _costoordinato = value;
                        OnPropertyChanged(Informations.Costoordinato);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same rules as Costoeffettivo, including the numeric comparison that ignores trailing
            /// zeros.
            /// </summary>
            [WellFormedNumber(17,6)]
            [DataMember]
    		public decimal? Costoprevcalc
    		{
    		    get
    		    {
                    return _costoprevcalc;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _costoprevcalc))
                    {
                        OnPropertyChanging(Informations.Costoprevcalc);        
                        _costoprevcalc = value;
                        OnPropertyChanged(Informations.Costoprevcalc);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same rules as Costoeffettivo. Its value is independent of Costoprevcalc; this class
            /// does not derive one from the other.
            /// </summary>
            [WellFormedNumber(17,6)]
            [DataMember]
    		public decimal? Costoprevman
    		{
    		    get
    		    {
                    return _costoprevman;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _costoprevman))
                    {
                        OnPropertyChanging(Informations.Costoprevman);        
                        _costoprevman = value;
                        OnPropertyChanged(Informations.Costoprevman);
                    } 
   		    	}
   		    }
            /// <summary>
            /// First of four 10-character codes with the Cg24 suffix, in the Cre group. They follow
            /// the same change-only-when-different setter pattern.
            /// </summary>
            [MaxTextLength(10)]
            [DataMember]
    		public string CreacqesCg24
    		{
    		    get
    		    {
                    return _creacqesCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _creacqesCg24))
                    {
                        OnPropertyChanging(Informations.CreacqesCg24);        
                        _creacqesCg24 = value;
                        OnPropertyChanged(Informations.CreacqesCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string CreacqitCg24
    		{
    		    get
    		    {
                    return _creacqitCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _creacqitCg24))
                    {
                        OnPropertyChanging(Informations.CreacqitCg24);        
                        _creacqitCg24 = value;
                        OnPropertyChanged(Informations.CreacqitCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string CrevenesCg24
    		{
    		    get
    		    {
                    return _crevenesCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _crevenesCg24))
                    {
                        OnPropertyChanging(Informations.CrevenesCg24);        
                        _crevenesCg24 = value;
                        OnPropertyChanged(Informations.CrevenesCg24);
                    } 
   		    	}
   		    }
            [MaxTextLength(10)]
            [DataMember]
    		public string CrevenitCg24
    		{
    		    get
    		    {
                    return _crevenitCg24;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _crevenitCg24))
                    {
                        OnPropertyChanging(Informations.CrevenitCg24);        
                        _crevenitCg24 = value;
                        OnPropertyChanged(Informations.CrevenitCg24);
                    } 
   		    	}
   		    }
            /// <summary>
            /// DateTime equality compares ticks only and ignores Kind. Assigning the same instant
            /// with a different DateTimeKind is treated as no change, and the old Kind is kept.
            /// </summary>
            [DataMember]
    		public DateTime? Datafineff
    		{
    		    get
    		    {
                    return _datafineff;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _datafineff))
                    {
                        OnPropertyChanging(Informations.Datafineff);        
                        _datafineff = value;
                        OnPropertyChanged(Informations.Datafineff);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same date handling as Datafineff. null is a legal value and differs from every date.
            /// </summary>
            [DataMember]
    		public DateTime? Datafinpian
    		{
    		    get
    		    {
                    return _datafinpian;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _datafinpian))
                    {
                        OnPropertyChanging(Informations.Datafinpian);        
                        _datafinpian = value;
                        OnPropertyChanged(Informations.Datafinpian);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same date handling as Datafineff; no other field is recalculated when it changes.
            /// </summary>
            [DataMember]
    		public DateTime? Datafinprev
    		{
    		    get
    		    {
                    return _datafinprev;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _datafinprev))
                    {
                        OnPropertyChanging(Informations.Datafinprev);        
                        _datafinprev = value;
                        OnPropertyChanged(Informations.Datafinprev);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same date handling as Datafineff. This setter does not compare it with Datafineff.
            /// </summary>
            [DataMember]
    		public DateTime? Datainizeff
    		{
    		    get
    		    {
                    return _datainizeff;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _datainizeff))
                    {
                        OnPropertyChanging(Informations.Datainizeff);        
                        _datainizeff = value;
                        OnPropertyChanged(Informations.Datainizeff);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same date handling as Datafineff; changing only the Kind is not a change.
            /// </summary>
            [DataMember]
    		public DateTime? Datainizpian
    		{
    		    get
    		    {
                    return _datainizpian;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _datainizpian))
                    {
                        OnPropertyChanging(Informations.Datainizpian);        
                        _datainizpian = value;
                        OnPropertyChanged(Informations.Datainizpian);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same date handling as Datafineff. null is allowed and counts as a change from any
            /// date.
            /// </summary>
            [DataMember]
    		public DateTime? Datainizprev
    		{
    		    get
    		    {
                    return _datainizprev;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _datainizprev))
                    {
                        OnPropertyChanging(Informations.Datainizprev);        
                        _datainizprev = value;
                        OnPropertyChanged(Informations.Datainizprev);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Short description limited to 72 characters. The longer text lives in Descrestesa.
            /// </summary>
            [MaxTextLength(72)]
            [DataMember]
    		public string Descr
    		{
    		    get
    		    {
                    return _descr;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _descr))
                    {
                        OnPropertyChanging(Informations.Descr);        
                        _descr = value;
                        OnPropertyChanged(Informations.Descr);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Extended description limited to 4000 characters by its attribute. The setter does
            /// not truncate.
            /// </summary>
            [MaxTextLength(4000)]
            [DataMember]
    		public string Descrestesa
    		{
    		    get
    		    {
                    return _descrestesa;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _descrestesa))
                    {
                        OnPropertyChanging(Informations.Descrestesa);        
                        _descrestesa = value;
                        OnPropertyChanged(Informations.Descrestesa);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Internal key part mirrored from a ProgettoPD parent, like CodProgPd68. The (decimal)
            /// cast unboxes the parent's value: a null value throws NullReferenceException, and a
            /// boxed value of another numeric type throws InvalidCastException.
            /// </summary>
            [WellFormedNumber(5,0)]
            [DataMember]
            [Mandatory]
    		internal decimal DittaCg18
    		{
    		    get
    		    {
                    if (Parent is ProgettoPD)
                    {
                         return (decimal)((ProgettoPD)Parent).GetPropertyValue("DittaCg18");
                    }
    			    else
    			    {
                        return _dittaCg18;  
    			    }
   		    	}
   		    	// Same branching as the CodProgPd68 setter. A real change without a ProgettoPD
   		    	// parent notifies and updates CurrentKey.DittaCg18; otherwise the field is written
   		    	// silently.
   		    	private set
   		    	{
    			    if (!object.Equals(value, _dittaCg18) && !(Parent is ProgettoPD))
    			    {
                        OnPropertyChanging(Informations.DittaCg18);    		        
                        _dittaCg18 = value;
                        // The field already holds the new value here. If the key's owner is this
                        // entity, the key setter's call back into this property takes the else
                        // branch and stops.
                        CurrentKey.DittaCg18 = value;
                        OnPropertyChanged(Informations.DittaCg18);
    			    }
   			        else
   			        {
                        _dittaCg18 = value;
   			        }
   		    	}	
   		    }
            /// <summary>
            /// Whole-number duration constrained by WellFormedNumber(7,0). Nullable, so null is
            /// distinct from 0.
            /// </summary>
            [WellFormedNumber(7,0)]
            [DataMember]
    		public decimal? Duratagg
    		{
    		    get
    		    {
                    return _duratagg;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _duratagg))
                    {
                        OnPropertyChanging(Informations.Duratagg);        
                        _duratagg = value;
                        OnPropertyChanged(Informations.Duratagg);
                    } 
   		    	}
   		    }
            /// <summary>
            /// First of four 2-character fields with the Mg82 suffix. They follow the same setter
            /// pattern.
            /// </summary>
            [MaxTextLength(2)]
            [DataMember]
    		public string Esclst1Mg82
    		{
    		    get
    		    {
                    return _esclst1Mg82;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _esclst1Mg82))
                    {
                        OnPropertyChanging(Informations.Esclst1Mg82);        
                        _esclst1Mg82 = value;
                        OnPropertyChanged(Informations.Esclst1Mg82);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Second Mg82 field, with the same 2-character limit.
            /// </summary>
            [MaxTextLength(2)]
            [DataMember]
    		public string Esclst2Mg82
    		{
    		    get
    		    {
                    return _esclst2Mg82;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _esclst2Mg82))
                    {
                        OnPropertyChanging(Informations.Esclst2Mg82);        
                        _esclst2Mg82 = value;
                        OnPropertyChanged(Informations.Esclst2Mg82);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Third Mg82 field, with the same 2-character limit.
            /// </summary>
            [MaxTextLength(2)]
            [DataMember]
    		public string Esclst3Mg82
    		{
    		    get
    		    {
                    return _esclst3Mg82;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _esclst3Mg82))
                    {
                        OnPropertyChanging(Informations.Esclst3Mg82);        
                        _esclst3Mg82 = value;
                        OnPropertyChanged(Informations.Esclst3Mg82);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Fourth Mg82 field, with the same 2-character limit.
            /// </summary>
            [MaxTextLength(2)]
            [DataMember]
    		public string Esclst4Mg82
    		{
    		    get
    		    {
                    return _esclst4Mg82;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _esclst4Mg82))
                    {
                        OnPropertyChanging(Informations.Esclst4Mg82);        
                        _esclst4Mg82 = value;
                        OnPropertyChanged(Informations.Esclst4Mg82);
                    } 
   		    	}
   		    }
            /// <summary>
            /// A byte can never be null, so Mandatory is always satisfied and a new entity starts
            /// at 0.
            /// </summary>
            [Mandatory]
            [DataMember]
    		public byte FlgContribinteg
    		{
    		    get
    		    {
                    return _flgContribinteg;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _flgContribinteg))
                    {
                        OnPropertyChanging(Informations.FlgContribinteg);        
                        _flgContribinteg = value;
                        OnPropertyChanged(Informations.FlgContribinteg);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same as FlgContribinteg: a byte that starts at 0.
            /// </summary>
            [Mandatory]
            [DataMember]
    		public byte FlgContribprev
    		{
    		    get
    		    {
                    return _flgContribprev;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _flgContribprev))
                    {
                        OnPropertyChanging(Informations.FlgContribprev);        
                        _flgContribprev = value;
                        OnPropertyChanged(Informations.FlgContribprev);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Nullable decimal flag with WellFormedNumber(1,0), so null is possible here, unlike
            /// the byte flags.
            /// </summary>
            [WellFormedNumber(1,0)]
            [DataMember]
    		public decimal? FlgEsclscpiede
    		{
    		    get
    		    {
                    return _flgEsclscpiede;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _flgEsclscpiede))
                    {
                        OnPropertyChanging(Informations.FlgEsclscpiede);        
                        _flgEsclscpiede = value;
                        OnPropertyChanged(Informations.FlgEsclscpiede);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same constraint as FlgEsclscpiede and also nullable.
            /// </summary>
            [WellFormedNumber(1,0)]
            [DataMember]
    		public decimal? FlgIvacomp
    		{
    		    get
    		    {
                    return _flgIvacomp;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _flgIvacomp))
                    {
                        OnPropertyChanging(Informations.FlgIvacomp);        
                        _flgIvacomp = value;
                        OnPropertyChanged(Informations.FlgIvacomp);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same WellFormedNumber(1,0) constraint as FlgIvacomp, but non-nullable and Mandatory,
            /// so it starts at 0 rather than null.
            /// </summary>
            [WellFormedNumber(1,0)]
            [Mandatory]
            [DataMember]
    		public decimal FlgIvarid
    		{
    		    get
    		    {
                    return _flgIvarid;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _flgIvarid))
                    {
                        OnPropertyChanging(Informations.FlgIvarid);        
                        _flgIvarid = value;
                        OnPropertyChanged(Informations.FlgIvarid);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Byte flag that starts at 0. Comparison is by value after boxing.
            /// </summary>
            [Mandatory]
            [DataMember]
    		public byte FlgRitacc
    		{
    		    get
    		    {
                    return _flgRitacc;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _flgRitacc))
                    {
                        OnPropertyChanging(Informations.FlgRitacc);        
                        _flgRitacc = value;
                        OnPropertyChanged(Informations.FlgRitacc);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Whole-number count limited by WellFormedNumber(3,0); nullable.
            /// </summary>
            [WellFormedNumber(3,0)]
            [DataMember]
    		public decimal? Ggattesa
    		{
    		    get
    		    {
                    return _ggattesa;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _ggattesa))
                    {
                        OnPropertyChanging(Informations.Ggattesa);        
                        _ggattesa = value;
                        OnPropertyChanged(Informations.Ggattesa);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same constraint and nullability as Ggattesa.
            /// </summary>
            [WellFormedNumber(3,0)]
            [DataMember]
    		public decimal? Ggcoda
    		{
    		    get
    		    {
                    return _ggcoda;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _ggcoda))
                    {
                        OnPropertyChanging(Informations.Ggcoda);        
                        _ggcoda = value;
                        OnPropertyChanged(Informations.Ggcoda);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Nullable whole number constrained by WellFormedNumber(12,0).
            /// </summary>
            [WellFormedNumber(12,0)]
            [DataMember]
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
                        OnPropertyChanging(Informations.IdmediaCg99);        
                        _idmediaCg99 = value;
                        OnPropertyChanged(Informations.IdmediaCg99);
                    } 
   		    	}
   		    }
            /// <summary>
            /// An int checked by WellFormedNumber(10,0). object.Equals on the two boxed ints
            /// compares values, so reassigning the same number raises nothing.
            /// </summary>
            [WellFormedNumber(10,0)]
            [Mandatory]
            [DataMember]
    		public int Idprov
    		{
    		    get
    		    {
                    return _idprov;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _idprov))
                    {
                        OnPropertyChanging(Informations.Idprov);        
                        _idprov = value;
                        OnPropertyChanged(Informations.Idprov);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Nullable amount with the shared 17,6 constraint.
            /// </summary>
            [WellFormedNumber(17,6)]
            [DataMember]
    		public decimal? Impeff
    		{
    		    get
    		    {
                    return _impeff;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _impeff))
                    {
                        OnPropertyChanging(Informations.Impeff);        
                        _impeff = value;
                        OnPropertyChanged(Informations.Impeff);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Nullable amount with the shared 17,6 constraint.
            /// </summary>
            [WellFormedNumber(17,6)]
            [DataMember]
    		public decimal? Impord
    		{
    		    get
    		    {
                    return _impord;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _impord))
                    {
                        OnPropertyChanging(Informations.Impord);        
                        _impord = value;
                        OnPropertyChanged(Informations.Impord);
                    } 
   		    	}
   		    }
            /// <summary>
            /// The only mandatory amount. Being a non-nullable decimal, it starts at 0 and can
            /// never be null.
            /// </summary>
            [WellFormedNumber(17,6)]
            [Mandatory]
            [DataMember]
    		public decimal Importo
    		{
    		    get
    		    {
                    return _importo;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _importo))
                    {
                        OnPropertyChanging(Informations.Importo);        
                        _importo = value;
                        OnPropertyChanged(Informations.Importo);
                    } 
   		    	}
   		    }
            /// <summary>
            /// The only field constrained by WellFormedNumber(14,3); nullable.
            /// </summary>
            [WellFormedNumber(14,3)]
            [DataMember]
    		public decimal? Importoval
    		{
    		    get
    		    {
                    return _importoval;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _importoval))
                    {
                        OnPropertyChanging(Informations.Importoval);        
                        _importoval = value;
                        OnPropertyChanged(Informations.Importoval);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Nullable amount with the shared 17,6 constraint. Nothing in this class computes it.
            /// </summary>
            [WellFormedNumber(17,6)]
            [DataMember]
    		public decimal? Impprevcalc
    		{
    		    get
    		    {
                    return _impprevcalc;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _impprevcalc))
                    {
                        OnPropertyChanging(Informations.Impprevcalc);        
                        _impprevcalc = value;
                        OnPropertyChanged(Informations.Impprevcalc);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Mandatory non-nullable decimal constrained by WellFormedNumber(2,0); starts at 0.
            /// </summary>
            [Mandatory]
            [WellFormedNumber(2,0)]
            [DataMember]
    		public decimal IndCalcprezzo
    		{
    		    get
    		    {
                    return _indCalcprezzo;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _indCalcprezzo))
                    {
                        OnPropertyChanging(Informations.IndCalcprezzo);        
                        _indCalcprezzo = value;
                        OnPropertyChanged(Informations.IndCalcprezzo);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Byte indicator that starts at 0.
            /// </summary>
            [Mandatory]
            [DataMember]
    		public byte IndCosmannodi
    		{
    		    get
    		    {
                    return _indCosmannodi;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _indCosmannodi))
                    {
                        OnPropertyChanging(Informations.IndCosmannodi);        
                        _indCosmannodi = value;
                        OnPropertyChanged(Informations.IndCosmannodi);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same constraint as IndCalcprezzo. It is stored independently of StatoPd1e.
            /// </summary>
            [Mandatory]
            [WellFormedNumber(2,0)]
            [DataMember]
    		public decimal IndStato
    		{
    		    get
    		    {
                    return _indStato;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _indStato))
                    {
                        OnPropertyChanging(Informations.IndStato);        
                        _indStato = value;
                        OnPropertyChanged(Informations.IndStato);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Set by PartialConstructor and by the PubblicazioneAttualeCO setter, and also
            /// publicly settable. A direct assignment makes it differ from the attached child's
            /// Guid until a child is attached again.
            /// </summary>
            [Mandatory]
            [DataMember]
    		public Guid Pd0cGuid
    		{
    		    get
    		    {
                    return _pd0cGuid;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _pd0cGuid))
                    {
                        OnPropertyChanging(Informations.Pd0cGuid);        
                        _pd0cGuid = value;
                        OnPropertyChanged(Informations.Pd0cGuid);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Perccompl and Percmargine share WellFormedNumber(5,2) and are both nullable.
            /// </summary>
            [WellFormedNumber(5,2)]
            [DataMember]
    		public decimal? Perccompl
    		{
    		    get
    		    {
                    return _perccompl;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _perccompl))
                    {
                        OnPropertyChanging(Informations.Perccompl);        
                        _perccompl = value;
                        OnPropertyChanged(Informations.Perccompl);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Same constraint as Perccompl.
            /// </summary>
            [WellFormedNumber(5,2)]
            [DataMember]
    		public decimal? Percmargine
    		{
    		    get
    		    {
                    return _percmargine;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _percmargine))
                    {
                        OnPropertyChanging(Informations.Percmargine);        
                        _percmargine = value;
                        OnPropertyChanged(Informations.Percmargine);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Byte indicator that starts at 0.
            /// </summary>
            [Mandatory]
            [DataMember]
    		public byte Provccalcnodi
    		{
    		    get
    		    {
                    return _provccalcnodi;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _provccalcnodi))
                    {
                        OnPropertyChanging(Informations.Provccalcnodi);        
                        _provccalcnodi = value;
                        OnPropertyChanged(Informations.Provccalcnodi);
                    } 
   		    	}
   		    }
            /// <summary>
            /// Byte indicator that starts at 0, independent of Provccalcnodi.
            /// </summary>
            [Mandatory]
            [DataMember]
    		public byte Provrcalcnodi
    		{
    		    get
    		    {
                    return _provrcalcnodi;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _provrcalcnodi))
                    {
                        OnPropertyChanging(Informations.Provrcalcnodi);        
                        _provrcalcnodi = value;
                        OnPropertyChanged(Informations.Provrcalcnodi);
                    } 
   		    	}
   		    }
            /// <summary>
            /// 10-character code that notifies only on a real change.
            /// </summary>
            [MaxTextLength(10)]
            [DataMember]
    		public string StatoPd1e
    		{
    		    get
    		    {
                    return _statoPd1e;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _statoPd1e))
                    {
                        OnPropertyChanging(Informations.StatoPd1e);        
                        _statoPd1e = value;
                        OnPropertyChanged(Informations.StatoPd1e);
                    } 
   		    	}
   		    }
            /// <summary>
            /// 10-character code; the same rules apply as for StatoPd1e.
            /// </summary>
            [MaxTextLength(10)]
            [DataMember]
    		public string TipoPd1d
    		{
    		    get
    		    {
                    return _tipoPd1d;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _tipoPd1d))
                    {
                        OnPropertyChanging(Informations.TipoPd1d);        
                        _tipoPd1d = value;
                        OnPropertyChanged(Informations.TipoPd1d);
                    } 
   		    	}
   		    }
            /// <summary>
            /// 4-character code, the same length limit as the AlivaCg28 group.
            /// </summary>
            [MaxTextLength(4)]
            [DataMember]
    		public string ValutaCg08
    		{
    		    get
    		    {
                    return _valutaCg08;
    		    }
    		    set
    		    {
                    if (!object.Equals(value, _valutaCg08))
                    {
                        OnPropertyChanging(Informations.ValutaCg08);        
                        _valutaCg08 = value;
                        OnPropertyChanged(Informations.ValutaCg08);
                    } 
   		    	}
   		    }

            #endregion

        #region ExtensibilityMethods
        static NodoPD() {
            // Registers NodoPD_Validations as an associated metadata provider. Code that reads
            // attributes through TypeDescriptor then sees the validation attributes as if they
            // were declared on NodoPD. As a static constructor, it runs once before the type is
            // first used.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(NodoPD), typeof(NodoPD_Validations)), typeof(NodoPD));
        }
        /// <summary>
        /// The only instance constructor; it delegates to PartialConstructor so every instance
        /// receives a new Guid.
        /// </summary>
        public NodoPD()
    	{
            PartialConstructor();    
        }
        /// <summary>
        /// Typed view of the base class's key. The cast expects a NodoPDKey, the type both
        /// CreateKey overloads return.
        /// </summary>
        public NodoPDKey CurrentKey
        {
            get
            {
                return (NodoPDKey)((IEntityWithKey)this).CurrentKey;
            }
        }
        /// <summary>
        /// Holds the child that was detached when PubblicazioneAttualeCO was set to null, so
        /// GetRemovableEntities can report it. As a DataMember, it is serialized along with the
        /// entity.
        /// </summary>
        [DataMember]
        internal PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO {get; set;}
        /// <summary>
        /// Single internal relation to the current publication. The setter validates first, then
        /// notifies, records removal or adopts the new child, copies its Guid, raises the custom
        /// event and finally raises OnPropertyChanged. The setter is internal, so external code
        /// attaches a child only from inside this assembly.
        /// </summary>
        [InternalSingleRelation]
        [DataMember]
        public PubblicazioneAttualeCO PubblicazioneAttualeCO
        {
            get
            {
                return _pubblicazioneAttualeCO;
            }
            internal set
            {
                if (!object.Equals(value, _pubblicazioneAttualeCO))
                {
                    // Runs before OnPropertyChanging and before any field changes. If it throws,
                    // the entity is left exactly as it was.
                    ValidateInternalRelationCondition<PubblicazioneAttualeCO>(Informations.PubblicazioneAttualeCO, "RemovedPubblicazioneAttualeCO", value);
                    OnPropertyChanging(Informations.PubblicazioneAttualeCO);    
                    // Clearing the relation parks the old child in RemovedPubblicazioneAttualeCO.
                    // A non-null value is adopted by setting its ParentEntity to this entity.
                    // Replacing one child with another takes the else branch, so the displaced
                    // child is not recorded as removed.
                    if (value == null)
                    {
                        RemovedPubblicazioneAttualeCO = _pubblicazioneAttualeCO;
                    }
                    else
                    {
                        ((IEntity)value).ParentEntity = this;
                    }
                    // Must be assigned before the next step, because the Guid is read back through
                    // the PubblicazioneAttualeCO getter.
                    _pubblicazioneAttualeCO = value;
                    if (value != null)
                    {
                      // The Pd0cGuid setter raises its own changing and changed pair, nested
                      // inside this property's pair. The (Guid) cast unboxes, so the child's Guid
                      // value must be a boxed Guid.
                      Pd0cGuid = (Guid) PubblicazioneAttualeCO.GetPropertyValue("Guid");
                    }
                    // Raised after the field and Pd0cGuid are updated but before
                    // OnPropertyChanged. Handlers receive the new child, or null when the relation
                    // was cleared.
                    if (OnPubblicazioneAttualePropertyChanged != null)
                           OnPubblicazioneAttualePropertyChanged(this, new SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs(value));
                    OnPropertyChanged(Informations.PubblicazioneAttualeCO);    
                }
            }
        }
        /// <summary>
        /// Backing field for the relation; null when no publication is attached.
        /// </summary>
        private PubblicazioneAttualeCO _pubblicazioneAttualeCO;
        /// <summary>
        /// Notification specific to the publication relation, separate from the generic
        /// property-change notifications.
        /// </summary>
        public event EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;
        /// <summary>
        /// The parent is stored in IEntity.ParentEntity and read back with "as ProgettoPD". A
        /// parent of any other type therefore reads as null here, and CodProgPd68 and DittaCg18 use
        /// their local copies.
        /// </summary>
        [DataMember]
        public ProgettoPD Parent
        {
            get
            {
                return ((IEntity)this).ParentEntity as ProgettoPD;
            }
            internal set
            {
                // Compares with the raw ParentEntity rather than the Parent getter. Replacing a
                // parent of another type with null therefore still counts as a change.
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging(Informations.Parent);    
                    ((IEntity)this).ParentEntity = value;
                    if (value != null)
                    {
                         // Runs after ParentEntity is set, so both setters see a ProgettoPD parent
                         // and store the values silently as fallbacks. Setting Parent to null
                         // skips this block and leaves the last copied values in place, which the
                         // getters then return.
                         CodProgPd68 = (string)Parent.GetPropertyValue("CodProg");
                         DittaCg18 = (decimal)Parent.GetPropertyValue("DittaCg18");
                    }
                    OnPropertyChanged(Informations.Parent);    
                }
            }
        }
         /// <summary>
         /// Reports the entity name from Informations, "NodoPD", to IWithPubblicazioneAttuale
         /// consumers.
         /// </summary>
         string SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.EntityName        
         { 
            get 
            { 
                return Informations.EntityName; 
            } 
         }
         /// <summary>
         /// Exposes the attached child through its contract interface; null when nothing is
         /// attached.
         /// </summary>
         SolraDex.AlyCE.Shared.Contracts.DomainModel.IPubblicazioneAttualeContract SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.PubblicazioneAttuale        
         { 
            get 
            { 
                return PubblicazioneAttualeCO; 
            } 
         }
         /// <summary>
         /// Returns Pd0cGuid, which follows the child's Guid whenever a child is attached.
         /// </summary>
         Guid SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.Guid        
         { 
            get 
            { 
                return Pd0cGuid; 
            } 
         }
		int SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.EntityCode 
		{ 
            get 
            {
				// Starts at 0 and lets PreGet_EntityCode overwrite it, so the returned code comes
				// entirely from that method.
				int val = 0; 
                PreGet_EntityCode(ref val);
                return val;
            } 
		}
		object[] SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.AdditionalParams 
		{ 
			get 
			{ 
			    // No extra parameters are supplied, so consumers of this member receive null.
			    return null;
			}
		}
        public PubblicazioneAttualeCO CreateNewEntityPubblicazioneAttualeCO()
        {
          // The new child gets its defaults but is not attached. The caller must still assign it
          // to PubblicazioneAttualeCO to link it and copy its Guid.
          PubblicazioneAttualeCO entity = new PubblicazioneAttualeCO();
          ((IEntity)entity).InitializeWithDefaults();
          return entity;
        }
        protected override IEnumerable<IEntity> GetRemovableEntities()
        {
            // Always yields exactly one element, which is null unless a child was detached by
            // setting the relation to null.
            yield return RemovedPubblicazioneAttualeCO;
        }
            
        /// <summary>
        /// Composite key made of CodNodo, CodProgPd68 and DittaCg18. When EntityOwner is set, each
        /// getter reads the owner's property and each setter writes both the local field and the
        /// owner. Without an owner, only the local fields are used.
        /// </summary>
        [DataContract(IsReference = true)]
        public class NodoPDKey : BaseKey
        { 
            /// <summary>
            /// Used by CreateKey() with no entity.
            /// </summary>
            public NodoPDKey() : base()
            { 
            }

            /// <summary>
            /// Used by CreateKey(IEntity); binds the key to the given entity through the base
            /// constructor.
            /// </summary>
            public NodoPDKey(NodoPD currentEntity)
                : base(currentEntity)
            {
            }


            #region Properties
            [DataMember]
            public string CodNodo
            {
                // Reads through the owner, so the key always reflects the entity's current
                // CodNodo.
                get
                {
                    if (EntityOwner != null)
                    {
                       return ((NodoPD)EntityOwner).CodNodo;
                    }
                    else return _codNodo;
                }
                set
                {
                   // The local field is written even when an owner exists. It therefore holds the
                   // last value set through the key, not values set directly on the entity.
                   _codNodo = value;
                   if (EntityOwner != null)
                   {
                         ((NodoPD)EntityOwner).CodNodo = value;
                   }   
                }
            }
            [DataMember]
            public string CodProgPd68
            {
                // With an owner, this returns the entity's getter result, which may come live from
                // a ProgettoPD parent.
                get
                {
                    if (EntityOwner != null)
                    {
                       return ((NodoPD)EntityOwner).CodProgPd68;
                    }
                    else return _codProgPd68;
                }
                set
                {
                   // Writing through the owner reaches the entity's private setter, which nested
                   // types may call. With a ProgettoPD parent, that setter stores the value
                   // silently, while the getter keeps returning the parent's value.
                   _codProgPd68 = value;
                   if (EntityOwner != null)
                   {
                         ((NodoPD)EntityOwner).CodProgPd68 = value;
                   }   
                }
            }
            [DataMember]
            public decimal DittaCg18
            {
                // Same owner-first rule as CodProgPd68; without an owner, the local field starts
                // at 0.
                get
                {
                    if (EntityOwner != null)
                    {
                       return ((NodoPD)EntityOwner).DittaCg18;
                    }
                    else return _dittaCg18;
                }
                set
                {
                   // Same write-both behaviour as the other key setters. The owner's setter stops
                   // the call-back loop because its field already matches.
                   _dittaCg18 = value;
                   if (EntityOwner != null)
                   {
                         ((NodoPD)EntityOwner).DittaCg18 = value;
                   }   
                }
            }
            #endregion

            /// <summary>
            /// Local copies used for reads only while EntityOwner is null.
            /// </summary>
            private string _codNodo;
            private string _codProgPd68;
            private decimal _dittaCg18;

        }
        #endregion

        #region Operator Overloading
        public override bool Equals(object obj)
        {
            // base.Equals decides first. The cast and the key comparison run only when it returns
            // true.
            if (!base.Equals(obj)) return false;
               
            NodoPD castedObj = (NodoPD)obj;
            // All three key parts must match. DittaCg18 is compared as boxed decimals, so 5 and
            // 5.00 match.
            if (!(object.Equals(CodNodo, castedObj.CodNodo)
                && object.Equals(CodProgPd68, castedObj.CodProgPd68)
                && object.Equals(DittaCg18, castedObj.DittaCg18)))
            	return false;
            // The base class's extra check for added items runs next. It alone can reject equality
            // even when the keys are identical.
            if (!base.CustomEqualityEvaluationForAddedItems(castedObj)) return false;
            
            // Entities that implement ICanExtendEntityEquals<NodoPD> get the final say.
            // GetHashCode consults the same extension through ExtendGetHashCode.
            ICanExtendEntityEquals<NodoPD> entityWithExtEquals = this as ICanExtendEntityEquals<NodoPD>;
            if (entityWithExtEquals != null)
                return entityWithExtEquals.ExtendEquals(castedObj);
            return true;
        }
        
        public override int GetHashCode()
        {
            // XOR of the three key hashes, with null strings contributing 0. Example: if CodNodo
            // and CodProgPd68 are both "A", their equal hashes cancel and the result is
            // DittaCg18.GetHashCode() alone. Decimal hashing follows value equality, so 5 and 5.00
            // hash alike.
            int result = (CodNodo != null ? CodNodo.GetHashCode() : 0) ^ (CodProgPd68 != null ? CodProgPd68.GetHashCode() : 0) ^ DittaCg18.GetHashCode();
            // The extension hash is XORed in only when the extension interface is implemented,
            // matching the extra step in Equals.
            ICanExtendEntityEquals<NodoPD> entityWithExtEquals = this as ICanExtendEntityEquals<NodoPD>;
            if (entityWithExtEquals != null)
                return result ^ entityWithExtEquals.ExtendGetHashCode();
            return result;
        }
       
        public static bool operator ==(NodoPD obj, NodoPD other)
        {
            // Casting to object forces a reference comparison with null and avoids calling this
            // operator recursively. Two nulls are equal, a null and a non-null are not, and
            // otherwise Equals decides.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }
        
        public static bool operator !=(NodoPD obj, NodoPD other)
        {
            // Defined as the negation of == so the two operators cannot disagree.
            return !(obj == other);
        }
        #endregion

        #region IEntityWithTypedKey<NodoPD.NodoPDKey> Members

        public override IEntityKey CreateKey()
        {
            // Returns a key created without an entity.
            return new NodoPDKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Casts the argument to NodoPD, so any other entity type throws InvalidCastException.
            return new NodoPDKey((NodoPD)currentEntity);
        }
        
        #endregion

        /// <summary>
        /// Maps each property to its PD0C_-prefixed column name, with TableName giving PD0C_NODO.
        /// These constants are not referenced in this class, but they must stay in step with the
        /// properties when one is added or renamed.
        /// </summary>
        public static class DatabaseInformations
        {

        public const string TableName = "PD0C_NODO";
        public const string AlivaCg28 = "PD0C_ALIVA_CG28";
        public const string AlivacompCg28 = "PD0C_ALIVACOMP_CG28";
        public const string AlivaridCg28 = "PD0C_ALIVARID_CG28";
        public const string ClasseaPd1f = "PD0C_CLASSEA_PD1F";
        public const string ClassebPd1g = "PD0C_CLASSEB_PD1G";
        public const string ClassecPd1h = "PD0C_CLASSEC_PD1H";
        public const string CmeacqesCg24 = "PD0C_CMEACQES_CG24";
        public const string CmeacqitCg24 = "PD0C_CMEACQIT_CG24";
        public const string CmevenesCg24 = "PD0C_CMEVENES_CG24";
        public const string CmevenitCg24 = "PD0C_CMEVENIT_CG24";
        /// <summary>
        /// Column for the node code, one of the three key parts.
        /// </summary>
        public const string CodNodo = "PD0C_CODNODO";
        public const string CodProgPd68 = "PD0C_CODPROG_PD68";
        public const string ContoantattCg24 = "PD0C_CONTOANTATT_CG24";
        public const string ContoantpasCg24 = "PD0C_CONTOANTPAS_CG24";
        public const string ContoattCg24 = "PD0C_CONTOATT_CG24";
        public const string ContopasCg24 = "PD0C_CONTOPAS_CG24";
        public const string Costoeffettivo = "PD0C_COSTOEFFETTIVO";
        public const string Costoordinato = "PD0C_COSTOORDINATO";
        public const string Costoprevcalc = "PD0C_COSTOPREVCALC";
        public const string Costoprevman = "PD0C_COSTOPREVMAN";
        public const string CreacqesCg24 = "PD0C_CREACQES_CG24";
        public const string CreacqitCg24 = "PD0C_CREACQIT_CG24";
        public const string CrevenesCg24 = "PD0C_CREVENES_CG24";
        public const string CrevenitCg24 = "PD0C_CREVENIT_CG24";
        public const string Datafineff = "PD0C_DATAFINEFF";
        public const string Datafinpian = "PD0C_DATAFINPIAN";
        public const string Datafinprev = "PD0C_DATAFINPREV";
        public const string Datainizeff = "PD0C_DATAINIZEFF";
        public const string Datainizpian = "PD0C_DATAINIZPIAN";
        public const string Datainizprev = "PD0C_DATAINIZPREV";
        public const string Descr = "PD0C_DESCR";
        public const string Descrestesa = "PD0C_DESCRESTESA";
        /// <summary>
        /// Column for DittaCg18, the key part also mirrored from the parent.
        /// </summary>
        public const string DittaCg18 = "PD0C_DITTA_CG18";
        public const string Duratagg = "PD0C_DURATAGG";
        public const string Esclst1Mg82 = "PD0C_ESCLST1_MG82";
        public const string Esclst2Mg82 = "PD0C_ESCLST2_MG82";
        public const string Esclst3Mg82 = "PD0C_ESCLST3_MG82";
        public const string Esclst4Mg82 = "PD0C_ESCLST4_MG82";
        public const string FlgContribinteg = "PD0C_FLGCONTRIBINTEG";
        public const string FlgContribprev = "PD0C_FLGCONTRIBPREV";
        public const string FlgEsclscpiede = "PD0C_FLGESCLSCPIEDE";
        public const string FlgIvacomp = "PD0C_FLGIVACOMP";
        public const string FlgIvarid = "PD0C_FLGIVARID";
        public const string FlgRitacc = "PD0C_FLGRITACC";
        public const string Ggattesa = "PD0C_GGATTESA";
        public const string Ggcoda = "PD0C_GGCODA";
        public const string IdmediaCg99 = "PD0C_IDMEDIA_CG99";
        public const string Idprov = "PD0C_IDPROV";
        public const string Impeff = "PD0C_IMPEFF";
        public const string Impord = "PD0C_IMPORD";
        public const string Importo = "PD0C_IMPORTO";
        public const string Importoval = "PD0C_IMPORTOVAL";
        public const string Impprevcalc = "PD0C_IMPPREVCALC";
        public const string IndCalcprezzo = "PD0C_INDCALCPREZZO";
        public const string IndCosmannodi = "PD0C_INDCOSMANNODI";
        public const string IndStato = "PD0C_INDSTATO";
        public const string Pd0cGuid = "PD0C_GUID";
        public const string Perccompl = "PD0C_PERCCOMPL";
        public const string Percmargine = "PD0C_PERCMARGINE";
        public const string Provccalcnodi = "PD0C_PROVCCALCNODI";
        public const string Provrcalcnodi = "PD0C_PROVRCALCNODI";
        public const string StatoPd1e = "PD0C_STATO_PD1E";
        public const string TipoPd1d = "PD0C_TIPO_PD1D";
        public const string ValutaCg08 = "PD0C_VALUTA_CG08";

        }

        /// <summary>
        /// Property names passed to OnPropertyChanging, OnPropertyChanged and
        /// ValidateInternalRelationCondition. Each value equals its property's name, so renaming a
        /// property without its constant would send notifications carrying a stale name.
        /// </summary>
        public static class Informations
        {
            #region Entity
            /// <summary>
            /// Returned by the IWithPubblicazioneAttuale EntityName member. EntitySetName is not
            /// used within this class.
            /// </summary>
            public const string EntityName = "NodoPD";
            public const string EntitySetName = "NodoPDSet";
            #endregion

            #region Fields
            public const string AlivaCg28 = "AlivaCg28";
            public const string AlivacompCg28 = "AlivacompCg28";
            public const string AlivaridCg28 = "AlivaridCg28";
            public const string ClasseaPd1f = "ClasseaPd1f";
            public const string ClassebPd1g = "ClassebPd1g";
            public const string ClassecPd1h = "ClassecPd1h";
            public const string CmeacqesCg24 = "CmeacqesCg24";
            public const string CmeacqitCg24 = "CmeacqitCg24";
            public const string CmevenesCg24 = "CmevenesCg24";
            public const string CmevenitCg24 = "CmevenitCg24";
            public const string CodNodo = "CodNodo";
            public const string CodProgPd68 = "CodProgPd68";
            public const string ContoantattCg24 = "ContoantattCg24";
            public const string ContoantpasCg24 = "ContoantpasCg24";
            public const string ContoattCg24 = "ContoattCg24";
            public const string ContopasCg24 = "ContopasCg24";
            public const string Costoeffettivo = "Costoeffettivo";
            public const string Costoordinato = "Costoordinato";
            public const string Costoprevcalc = "Costoprevcalc";
            public const string Costoprevman = "Costoprevman";
            public const string CreacqesCg24 = "CreacqesCg24";
            public const string CreacqitCg24 = "CreacqitCg24";
            public const string CrevenesCg24 = "CrevenesCg24";
            public const string CrevenitCg24 = "CrevenitCg24";
            public const string Datafineff = "Datafineff";
            public const string Datafinpian = "Datafinpian";
            public const string Datafinprev = "Datafinprev";
            public const string Datainizeff = "Datainizeff";
            public const string Datainizpian = "Datainizpian";
            public const string Datainizprev = "Datainizprev";
            public const string Descr = "Descr";
            public const string Descrestesa = "Descrestesa";
            public const string DittaCg18 = "DittaCg18";
            public const string Duratagg = "Duratagg";
            public const string Esclst1Mg82 = "Esclst1Mg82";
            public const string Esclst2Mg82 = "Esclst2Mg82";
            public const string Esclst3Mg82 = "Esclst3Mg82";
            public const string Esclst4Mg82 = "Esclst4Mg82";
            public const string FlgContribinteg = "FlgContribinteg";
            public const string FlgContribprev = "FlgContribprev";
            public const string FlgEsclscpiede = "FlgEsclscpiede";
            public const string FlgIvacomp = "FlgIvacomp";
            public const string FlgIvarid = "FlgIvarid";
            public const string FlgRitacc = "FlgRitacc";
            public const string Ggattesa = "Ggattesa";
            public const string Ggcoda = "Ggcoda";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string Impeff = "Impeff";
            public const string Impord = "Impord";
            public const string Importo = "Importo";
            public const string Importoval = "Importoval";
            public const string Impprevcalc = "Impprevcalc";
            public const string IndCalcprezzo = "IndCalcprezzo";
            public const string IndCosmannodi = "IndCosmannodi";
            public const string IndStato = "IndStato";
            public const string Pd0cGuid = "Pd0cGuid";
            public const string Perccompl = "Perccompl";
            public const string Percmargine = "Percmargine";
            public const string Provccalcnodi = "Provccalcnodi";
            public const string Provrcalcnodi = "Provrcalcnodi";
            public const string StatoPd1e = "StatoPd1e";
            public const string TipoPd1d = "TipoPd1d";
            public const string ValutaCg08 = "ValutaCg08";
            #endregion

            #region Properties
            /// <summary>
            /// Used for both the change notifications and the relation validation in the
            /// PubblicazioneAttualeCO setter.
            /// </summary>
            public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
            #endregion
    		#region Navigation Properties
    		/// <summary>
    		/// Notification name raised by the Parent setter before and after ParentEntity changes.
    		/// </summary>
    		public const string Parent = "Parent";
    		#endregion
        }

    }
}
