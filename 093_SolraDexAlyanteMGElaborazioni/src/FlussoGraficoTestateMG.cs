/*
 * Holds one flat record of text, whole-number and decimal values. Each value is a property that
 * raises change notifications only when the stored value really changes, and each carries
 * MaxTextLength, WellFormedNumber or Mandatory attributes that the setters themselves never check.
 * Identity rests on ID_RIGA alone: Equals, GetHashCode, the equality operators and the nested key
 * class all go through it, while ID is an ordinary field. The static constructor registers the
 * separate validations type with TypeDescriptor so those rules show up in component-model lookups.
 * Two nested static classes supply the property names as string constants, and the CreateKey
 * overloads build the typed key, either standalone or bound to an entity.
 */
namespace SolraDex.Alyante.MG_Elaborazioni
{
    using System;
    using System.Linq.Expressions;
    using System.ServiceModel;
    using System.Runtime.Serialization;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;

    /// <summary>
    /// Naming the validations type here ties the rules declared there to this class. The
    /// DataContract with IsReference set makes the data-contract serializer keep object identity,
    /// so one instance referenced twice in a graph is written once and read back as a single shared
    /// object, and cyclic references do not recurse endlessly.
    /// </summary>
    [MetadataType(typeof(FlussoGraficoTestateMG_Validations))]
    [DataContract(IsReference = true)]	
    public class FlussoGraficoTestateMG : BaseLinkedEntity, IEntityWithTypedKey<FlussoGraficoTestateMG.FlussoGraficoTestateMGKey> 
    {
         /// <summary>
         /// Runs once, before the first instance is created or a static method such as the equality
         /// operator runs. TypeDescriptor does not read MetadataType by itself, so this
         /// registration is what makes TypeDescriptor.GetProperties and GetAttributes on this type
         /// also return the attributes declared on FlussoGraficoTestateMG_Validations.
         /// AddProviderTransparent adds the provider without replacing the type's normal
         /// description; without the call, validation that goes through TypeDescriptor would not
         /// see those rules.
         /// </summary>
         static FlussoGraficoTestateMG() 
		{ 
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(FlussoGraficoTestateMG), typeof(FlussoGraficoTestateMG_Validations)), typeof(FlussoGraficoTestateMG));
		}
        /// <summary>
        /// Sets nothing, so every field starts at its type default. Strings and nullable decimals
        /// start as null, while non-nullable members such as ID, ID_RIGA, SCONTO1, TOT_DOC and
        /// FLGSTPART start at zero, so those mandatory values always hold some number even if never
        /// assigned.
        /// </summary>
        public FlussoGraficoTestateMG() 
		{
		}
        #region Properties Definition
        /// <summary>
        /// Every property below follows this shape: a public accessor over a private backing field
        /// declared just after it. Its setter compares the new value to the stored one and, only
        /// when they differ, raises the changing call, stores the value and raises the changed
        /// call. The MaxTextLength value is only declared here; the setter still stores a longer
        /// string.
        /// </summary>
        [DataMember]        
		[MaxTextLength(4)]
		public  string ALIVA 
		{ 
			get
			{
				return _aLIVA; 
			}
			set
			{
				// Object.Equals treats two nulls as equal and compares strings by content, so
				// assigning "AB" over an existing "AB", or null over null, raises no notification
				// and leaves the field untouched.
				if (!Object.Equals(value,_aLIVA))
				{
					// OnPropertyChanging runs while the field still holds the old value, and
					// OnPropertyChanged runs after the assignment, so anything they invoke sees
					// the old and the new value respectively. Moving the assignment before the
					// first call would hand both the new value. The name strings used here are the
					// same text as the constants in the two static classes below.
					OnPropertyChanging("ALIVA");
					_aLIVA = value;
					OnPropertyChanged("ALIVA");
				}
			}
		}
		private  string _aLIVA;
        [DataMember]        
		[MaxTextLength(25)]
		public  string ARTCLIFOR 
		{ 
			get
			{
				return _aRTCLIFOR; 
			}
			set
			{
				if (!Object.Equals(value,_aRTCLIFOR))
				{
					OnPropertyChanging("ARTCLIFOR");
					_aRTCLIFOR = value;
					OnPropertyChanged("ARTCLIFOR");
				}
			}
		}
		private  string _aRTCLIFOR;
        [DataMember]        
		[MaxTextLength(2)]
		public  string CODDEP 
		{ 
			get
			{
				return _cODDEP; 
			}
			set
			{
				if (!Object.Equals(value,_cODDEP))
				{
					OnPropertyChanging("CODDEP");
					_cODDEP = value;
					OnPropertyChanged("CODDEP");
				}
			}
		}
		private  string _cODDEP;
        /// <summary>
        /// Nullable decimals are compared after boxing: null boxes to a null reference, so null
        /// against null counts as equal, and a non-null value boxes to a plain decimal. The two
        /// WellFormedNumber arguments are only declared; the setter applies neither.
        /// </summary>
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? COLLI_DOC 
		{ 
			get
			{
				return _cOLLI_DOC; 
			}
			set
			{
				// Decimal equality ignores trailing zeros. With 2.50 stored, assigning 2.5
				// compares equal, raises nothing and keeps 2.50 with its two decimal places, so
				// code that depends on the exact scale of the stored value must allow for this.
				if (!Object.Equals(value,_cOLLI_DOC))
				{
					OnPropertyChanging("COLLI_DOC");
					_cOLLI_DOC = value;
					OnPropertyChanged("COLLI_DOC");
				}
			}
		}
		private  decimal? _cOLLI_DOC;
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? COLLI_RES 
		{ 
			get
			{
				return _cOLLI_RES; 
			}
			set
			{
				if (!Object.Equals(value,_cOLLI_RES))
				{
					OnPropertyChanging("COLLI_RES");
					_cOLLI_RES = value;
					OnPropertyChanged("COLLI_RES");
				}
			}
		}
		private  decimal? _cOLLI_RES;
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? COLLI_TRA 
		{ 
			get
			{
				return _cOLLI_TRA; 
			}
			set
			{
				if (!Object.Equals(value,_cOLLI_TRA))
				{
					OnPropertyChanging("COLLI_TRA");
					_cOLLI_TRA = value;
					OnPropertyChanged("COLLI_TRA");
				}
			}
		}
		private  decimal? _cOLLI_TRA;
        [DataMember]        
		[WellFormedNumber(17,6)]
		public  decimal? CONF_PERDEL 
		{ 
			get
			{
				return _cONF_PERDEL; 
			}
			set
			{
				if (!Object.Equals(value,_cONF_PERDEL))
				{
					OnPropertyChanging("CONF_PERDEL");
					_cONF_PERDEL = value;
					OnPropertyChanged("CONF_PERDEL");
				}
			}
		}
		private  decimal? _cONF_PERDEL;
        [DataMember]        
		[WellFormedNumber(17,6)]
		public  decimal? CONF_PERRIC 
		{ 
			get
			{
				return _cONF_PERRIC; 
			}
			set
			{
				if (!Object.Equals(value,_cONF_PERRIC))
				{
					OnPropertyChanging("CONF_PERRIC");
					_cONF_PERRIC = value;
					OnPropertyChanged("CONF_PERRIC");
				}
			}
		}
		private  decimal? _cONF_PERRIC;
        [DataMember]        
		[MaxTextLength(10)]
		public  string CONTOMERCE 
		{ 
			get
			{
				return _cONTOMERCE; 
			}
			set
			{
				if (!Object.Equals(value,_cONTOMERCE))
				{
					OnPropertyChanging("CONTOMERCE");
					_cONTOMERCE = value;
					OnPropertyChanged("CONTOMERCE");
				}
			}
		}
		private  string _cONTOMERCE;
        [DataMember]        
		[WellFormedNumber(17,6)]
		public  decimal? COSTOTOTRIGA 
		{ 
			get
			{
				return _cOSTOTOTRIGA; 
			}
			set
			{
				if (!Object.Equals(value,_cOSTOTOTRIGA))
				{
					OnPropertyChanging("COSTOTOTRIGA");
					_cOSTOTOTRIGA = value;
					OnPropertyChanged("COSTOTOTRIGA");
				}
			}
		}
		private  decimal? _cOSTOTOTRIGA;
        [DataMember]        
		[WellFormedNumber(17,6)]
		public  decimal? COSUNIRIGQTA1 
		{ 
			get
			{
				return _cOSUNIRIGQTA1; 
			}
			set
			{
				if (!Object.Equals(value,_cOSUNIRIGQTA1))
				{
					OnPropertyChanging("COSUNIRIGQTA1");
					_cOSUNIRIGQTA1 = value;
					OnPropertyChanged("COSUNIRIGQTA1");
				}
			}
		}
		private  decimal? _cOSUNIRIGQTA1;
        [DataMember]        
		[MaxTextLength(10)]
		public  string DESCRCONTOMERCE 
		{ 
			get
			{
				return _dESCRCONTOMERCE; 
			}
			set
			{
				if (!Object.Equals(value,_dESCRCONTOMERCE))
				{
					OnPropertyChanging("DESCRCONTOMERCE");
					_dESCRCONTOMERCE = value;
					OnPropertyChanged("DESCRCONTOMERCE");
				}
			}
		}
		private  string _dESCRCONTOMERCE;
        [DataMember]        
		[MaxTextLength(2)]
		public  string DESCRDEP 
		{ 
			get
			{
				return _dESCRDEP; 
			}
			set
			{
				if (!Object.Equals(value,_dESCRDEP))
				{
					OnPropertyChanging("DESCRDEP");
					_dESCRDEP = value;
					OnPropertyChanged("DESCRDEP");
				}
			}
		}
		private  string _dESCRDEP;
        [DataMember]        
		[MaxTextLength(10)]
		public  string FA_CODABB 
		{ 
			get
			{
				return _fA_CODABB; 
			}
			set
			{
				if (!Object.Equals(value,_fA_CODABB))
				{
					OnPropertyChanging("FA_CODABB");
					_fA_CODABB = value;
					OnPropertyChanged("FA_CODABB");
				}
			}
		}
		private  string _fA_CODABB;
        [DataMember]        
		[MaxTextLength(10)]
		public  string FA_DESCRABB 
		{ 
			get
			{
				return _fA_DESCRABB; 
			}
			set
			{
				if (!Object.Equals(value,_fA_DESCRABB))
				{
					OnPropertyChanging("FA_DESCRABB");
					_fA_DESCRABB = value;
					OnPropertyChanged("FA_DESCRABB");
				}
			}
		}
		private  string _fA_DESCRABB;
        [DataMember]        
		[WellFormedNumber(9,5)]
		public  decimal? FATCON 
		{ 
			get
			{
				return _fATCON; 
			}
			set
			{
				if (!Object.Equals(value,_fATCON))
				{
					OnPropertyChanging("FATCON");
					_fATCON = value;
					OnPropertyChanged("FATCON");
				}
			}
		}
		private  decimal? _fATCON;
        /// <summary>
        /// A plain int marked mandatory: it can never be null and reads zero until set, unlike the
        /// nullable decimals with the same WellFormedNumber arguments just below.
        /// </summary>
        [DataMember]        
		[WellFormedNumber(10,0)]
		[Mandatory]
		public  int FLG_DATIVARIATI 
		{ 
			get
			{
				return _fLG_DATIVARIATI; 
			}
			set
			{
				// Both sides box to int, so this is an ordinary integer comparison. Assigning 0 to
				// a fresh instance raises no notification, because the default is already 0.
				if (!Object.Equals(value,_fLG_DATIVARIATI))
				{
					OnPropertyChanging("FLG_DATIVARIATI");
					_fLG_DATIVARIATI = value;
					OnPropertyChanged("FLG_DATIVARIATI");
				}
			}
		}
		private  int _fLG_DATIVARIATI;
        /// <summary>
        /// Unlike FLG_DATIVARIATI, this is a nullable decimal: it can be null and the setter
        /// accepts fractional values. Code that reads it must handle null, for example with
        /// GetValueOrDefault, before treating it as a whole number.
        /// </summary>
        [DataMember]        
		[WellFormedNumber(10,0)]
		public  decimal? FLGDAEVADERE 
		{ 
			get
			{
				return _fLGDAEVADERE; 
			}
			set
			{
				if (!Object.Equals(value,_fLGDAEVADERE))
				{
					OnPropertyChanging("FLGDAEVADERE");
					_fLGDAEVADERE = value;
					OnPropertyChanged("FLGDAEVADERE");
				}
			}
		}
		private  decimal? _fLGDAEVADERE;
        [DataMember]        
		[WellFormedNumber(10,0)]
		public  decimal? FLGEVASO 
		{ 
			get
			{
				return _fLGEVASO; 
			}
			set
			{
				if (!Object.Equals(value,_fLGEVASO))
				{
					OnPropertyChanging("FLGEVASO");
					_fLGEVASO = value;
					OnPropertyChanged("FLGEVASO");
				}
			}
		}
		private  decimal? _fLGEVASO;
        [DataMember]        
		[WellFormedNumber(2,0)]
		public  decimal? FLGEVASOPARZ 
		{ 
			get
			{
				return _fLGEVASOPARZ; 
			}
			set
			{
				if (!Object.Equals(value,_fLGEVASOPARZ))
				{
					OnPropertyChanging("FLGEVASOPARZ");
					_fLGEVASOPARZ = value;
					OnPropertyChanged("FLGEVASOPARZ");
				}
			}
		}
		private  decimal? _fLGEVASOPARZ;
        /// <summary>
        /// A byte holds 0 to 255. A wider integer assigned here needs an explicit cast, which wraps
        /// out-of-range values in an unchecked context; for example, 256 becomes 0.
        /// </summary>
        [DataMember]        
		[Mandatory]
		public  byte FLGSTPART 
		{ 
			get
			{
				return _fLGSTPART; 
			}
			set
			{
				if (!Object.Equals(value,_fLGSTPART))
				{
					OnPropertyChanging("FLGSTPART");
					_fLGSTPART = value;
					OnPropertyChanged("FLGSTPART");
				}
			}
		}
		private  byte _fLGSTPART;
        /// <summary>
        /// ID takes no part in GetHashCode or the key, and Equals never compares it. Two instances
        /// with different ID but the same ID_RIGA are equal whenever the other stages of Equals
        /// pass, and changing ID never changes an instance's hash code.
        /// </summary>
        [DataMember]        
		[Mandatory]
		public  long ID 
		{ 
			get
			{
				return _iD; 
			}
			set
			{
				if (!Object.Equals(value,_iD))
				{
					OnPropertyChanging("ID");
					_iD = value;
					OnPropertyChanged("ID");
				}
			}
		}
		private  long _iD;
        /// <summary>
        /// ID_RIGA is the only value in the identity: Equals compares it, GetHashCode hashes it and
        /// FlussoGraficoTestateMGKey reads and writes it. Changing it on an instance already stored
        /// in a hash-based collection changes its hash code, so the collection can no longer find
        /// it. Change it only before insertion or after removal.
        /// </summary>
        [DataMember]        
		[Mandatory]
		public  long ID_RIGA 
		{ 
			get
			{
				return _iD_RIGA; 
			}
			set
			{
				if (!Object.Equals(value,_iD_RIGA))
				{
					OnPropertyChanging("ID_RIGA");
					_iD_RIGA = value;
					OnPropertyChanged("ID_RIGA");
				}
			}
		}
		private  long _iD_RIGA;
        [DataMember]        
		[WellFormedNumber(38,9)]
		public  decimal? IMPORTORIGA 
		{ 
			get
			{
				return _iMPORTORIGA; 
			}
			set
			{
				if (!Object.Equals(value,_iMPORTORIGA))
				{
					OnPropertyChanging("IMPORTORIGA");
					_iMPORTORIGA = value;
					OnPropertyChanged("IMPORTORIGA");
				}
			}
		}
		private  decimal? _iMPORTORIGA;
        [DataMember]        
		[WellFormedNumber(38,9)]
		public  decimal? IMPORTORIGA_VAL 
		{ 
			get
			{
				return _iMPORTORIGA_VAL; 
			}
			set
			{
				if (!Object.Equals(value,_iMPORTORIGA_VAL))
				{
					OnPropertyChanging("IMPORTORIGA_VAL");
					_iMPORTORIGA_VAL = value;
					OnPropertyChanged("IMPORTORIGA_VAL");
				}
			}
		}
		private  decimal? _iMPORTORIGA_VAL;
        [DataMember]        
		[MaxTextLength(92)]
		public  string INDSTATODOC 
		{ 
			get
			{
				return _iNDSTATODOC; 
			}
			set
			{
				if (!Object.Equals(value,_iNDSTATODOC))
				{
					OnPropertyChanging("INDSTATODOC");
					_iNDSTATODOC = value;
					OnPropertyChanged("INDSTATODOC");
				}
			}
		}
		private  string _iNDSTATODOC;
        [DataMember]        
		[MaxTextLength(92)]
		public  string INDSTATORIGA 
		{ 
			get
			{
				return _iNDSTATORIGA; 
			}
			set
			{
				if (!Object.Equals(value,_iNDSTATORIGA))
				{
					OnPropertyChanging("INDSTATORIGA");
					_iNDSTATORIGA = value;
					OnPropertyChanged("INDSTATORIGA");
				}
			}
		}
		private  string _iNDSTATORIGA;
        /// <summary>
        /// A mandatory non-nullable decimal reads 0 until set, so a stored zero cannot be told
        /// apart from a value that was never assigned; the same holds for the other non-nullable
        /// decimals below.
        /// </summary>
        [DataMember]        
		[Mandatory]
		[WellFormedNumber(14,6)]
		public  decimal MAGIMP 
		{ 
			get
			{
				return _mAGIMP; 
			}
			set
			{
				if (!Object.Equals(value,_mAGIMP))
				{
					OnPropertyChanging("MAGIMP");
					_mAGIMP = value;
					OnPropertyChanged("MAGIMP");
				}
			}
		}
		private  decimal _mAGIMP;
        [DataMember]        
		[WellFormedNumber(6,3)]
		[Mandatory]
		public  decimal MAGPER1 
		{ 
			get
			{
				return _mAGPER1; 
			}
			set
			{
				if (!Object.Equals(value,_mAGPER1))
				{
					OnPropertyChanging("MAGPER1");
					_mAGPER1 = value;
					OnPropertyChanged("MAGPER1");
				}
			}
		}
		private  decimal _mAGPER1;
        [DataMember]        
		[WellFormedNumber(6,3)]
		[Mandatory]
		public  decimal MAGPER2 
		{ 
			get
			{
				return _mAGPER2; 
			}
			set
			{
				if (!Object.Equals(value,_mAGPER2))
				{
					OnPropertyChanging("MAGPER2");
					_mAGPER2 = value;
					OnPropertyChanged("MAGPER2");
				}
			}
		}
		private  decimal _mAGPER2;
        [DataMember]        
		[WellFormedNumber(15,2)]
		[Mandatory]
		public  decimal MARTOTIMP 
		{ 
			get
			{
				return _mARTOTIMP; 
			}
			set
			{
				if (!Object.Equals(value,_mARTOTIMP))
				{
					OnPropertyChanging("MARTOTIMP");
					_mARTOTIMP = value;
					OnPropertyChanged("MARTOTIMP");
				}
			}
		}
		private  decimal _mARTOTIMP;
        [DataMember]        
		[WellFormedNumber(17,6)]
		[Mandatory]
		public  decimal MARUNIQTA1 
		{ 
			get
			{
				return _mARUNIQTA1; 
			}
			set
			{
				if (!Object.Equals(value,_mARUNIQTA1))
				{
					OnPropertyChanging("MARUNIQTA1");
					_mARUNIQTA1 = value;
					OnPropertyChanged("MARUNIQTA1");
				}
			}
		}
		private  decimal _mARUNIQTA1;
        [DataMember]        
		[WellFormedNumber(1,0)]
		[Mandatory]
		public  decimal MG3G_FLGGESBLOCCHI 
		{ 
			get
			{
				return _mG3G_FLGGESBLOCCHI; 
			}
			set
			{
				if (!Object.Equals(value,_mG3G_FLGGESBLOCCHI))
				{
					OnPropertyChanging("MG3G_FLGGESBLOCCHI");
					_mG3G_FLGGESBLOCCHI = value;
					OnPropertyChanged("MG3G_FLGGESBLOCCHI");
				}
			}
		}
		private  decimal _mG3G_FLGGESBLOCCHI;
        [DataMember]        
		[WellFormedNumber(38,6)]
		public  decimal? PREZZO1 
		{ 
			get
			{
				return _pREZZO1; 
			}
			set
			{
				// Here null and zero are distinct. With null stored, assigning 0 raises both
				// notifications, because a boxed null and a boxed 0m are not equal; assigning null
				// over 0 does the same.
				if (!Object.Equals(value,_pREZZO1))
				{
					OnPropertyChanging("PREZZO1");
					_pREZZO1 = value;
					OnPropertyChanged("PREZZO1");
				}
			}
		}
		private  decimal? _pREZZO1;
        [DataMember]        
		[WellFormedNumber(38,6)]
		public  decimal? PREZZO2 
		{ 
			get
			{
				return _pREZZO2; 
			}
			set
			{
				if (!Object.Equals(value,_pREZZO2))
				{
					OnPropertyChanging("PREZZO2");
					_pREZZO2 = value;
					OnPropertyChanged("PREZZO2");
				}
			}
		}
		private  decimal? _pREZZO2;
        [DataMember]        
		[WellFormedNumber(38,6)]
		public  decimal? PREZZOCF 
		{ 
			get
			{
				return _pREZZOCF; 
			}
			set
			{
				if (!Object.Equals(value,_pREZZOCF))
				{
					OnPropertyChanging("PREZZOCF");
					_pREZZOCF = value;
					OnPropertyChanged("PREZZOCF");
				}
			}
		}
		private  decimal? _pREZZOCF;
        [DataMember]        
		[WellFormedNumber(38,10)]
		public  decimal? PREZZONETTO1 
		{ 
			get
			{
				return _pREZZONETTO1; 
			}
			set
			{
				if (!Object.Equals(value,_pREZZONETTO1))
				{
					OnPropertyChanging("PREZZONETTO1");
					_pREZZONETTO1 = value;
					OnPropertyChanged("PREZZONETTO1");
				}
			}
		}
		private  decimal? _pREZZONETTO1;
        [DataMember]        
		[WellFormedNumber(38,10)]
		public  decimal? PREZZONETTO1_VAL 
		{ 
			get
			{
				return _pREZZONETTO1_VAL; 
			}
			set
			{
				if (!Object.Equals(value,_pREZZONETTO1_VAL))
				{
					OnPropertyChanging("PREZZONETTO1_VAL");
					_pREZZONETTO1_VAL = value;
					OnPropertyChanged("PREZZONETTO1_VAL");
				}
			}
		}
		private  decimal? _pREZZONETTO1_VAL;
        [DataMember]        
		[WellFormedNumber(38,10)]
		public  decimal? PREZZONETTO2 
		{ 
			get
			{
				return _pREZZONETTO2; 
			}
			set
			{
				if (!Object.Equals(value,_pREZZONETTO2))
				{
					OnPropertyChanging("PREZZONETTO2");
					_pREZZONETTO2 = value;
					OnPropertyChanged("PREZZONETTO2");
				}
			}
		}
		private  decimal? _pREZZONETTO2;
        [DataMember]        
		[WellFormedNumber(38,10)]
		public  decimal? PREZZONETTO2_VAL 
		{ 
			get
			{
				return _pREZZONETTO2_VAL; 
			}
			set
			{
				if (!Object.Equals(value,_pREZZONETTO2_VAL))
				{
					OnPropertyChanging("PREZZONETTO2_VAL");
					_pREZZONETTO2_VAL = value;
					OnPropertyChanged("PREZZONETTO2_VAL");
				}
			}
		}
		private  decimal? _pREZZONETTO2_VAL;
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? QTA1_DOC 
		{ 
			get
			{
				return _qTA1_DOC; 
			}
			set
			{
				if (!Object.Equals(value,_qTA1_DOC))
				{
					OnPropertyChanging("QTA1_DOC");
					_qTA1_DOC = value;
					OnPropertyChanged("QTA1_DOC");
				}
			}
		}
		private  decimal? _qTA1_DOC;
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? QTA1_RES 
		{ 
			get
			{
				return _qTA1_RES; 
			}
			set
			{
				if (!Object.Equals(value,_qTA1_RES))
				{
					OnPropertyChanging("QTA1_RES");
					_qTA1_RES = value;
					OnPropertyChanged("QTA1_RES");
				}
			}
		}
		private  decimal? _qTA1_RES;
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? QTA1_TRA 
		{ 
			get
			{
				return _qTA1_TRA; 
			}
			set
			{
				if (!Object.Equals(value,_qTA1_TRA))
				{
					OnPropertyChanging("QTA1_TRA");
					_qTA1_TRA = value;
					OnPropertyChanged("QTA1_TRA");
				}
			}
		}
		private  decimal? _qTA1_TRA;
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? QTA2_DOC 
		{ 
			get
			{
				return _qTA2_DOC; 
			}
			set
			{
				if (!Object.Equals(value,_qTA2_DOC))
				{
					OnPropertyChanging("QTA2_DOC");
					_qTA2_DOC = value;
					OnPropertyChanged("QTA2_DOC");
				}
			}
		}
		private  decimal? _qTA2_DOC;
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? QTA2_RES 
		{ 
			get
			{
				return _qTA2_RES; 
			}
			set
			{
				if (!Object.Equals(value,_qTA2_RES))
				{
					OnPropertyChanging("QTA2_RES");
					_qTA2_RES = value;
					OnPropertyChanged("QTA2_RES");
				}
			}
		}
		private  decimal? _qTA2_RES;
        [DataMember]        
		[WellFormedNumber(14,3)]
		public  decimal? QTA2_TRA 
		{ 
			get
			{
				return _qTA2_TRA; 
			}
			set
			{
				if (!Object.Equals(value,_qTA2_TRA))
				{
					OnPropertyChanging("QTA2_TRA");
					_qTA2_TRA = value;
					OnPropertyChanged("QTA2_TRA");
				}
			}
		}
		private  decimal? _qTA2_TRA;
        [DataMember]        
		[Mandatory]
		[WellFormedNumber(14,6)]
		public  decimal SCIMP 
		{ 
			get
			{
				return _sCIMP; 
			}
			set
			{
				if (!Object.Equals(value,_sCIMP))
				{
					OnPropertyChanging("SCIMP");
					_sCIMP = value;
					OnPropertyChanged("SCIMP");
				}
			}
		}
		private  decimal _sCIMP;
        /// <summary>
        /// SCONTO1 to SCONTO6 are six independent mandatory decimals with identical attributes.
        /// Each has its own backing field and name strings, so adding another means copying the
        /// whole pattern and keeping its name strings matching the property name.
        /// </summary>
        [DataMember]        
		[WellFormedNumber(6,3)]
		[Mandatory]
		public  decimal SCONTO1 
		{ 
			get
			{
				return _sCONTO1; 
			}
			set
			{
				if (!Object.Equals(value,_sCONTO1))
				{
					OnPropertyChanging("SCONTO1");
					_sCONTO1 = value;
					OnPropertyChanged("SCONTO1");
				}
			}
		}
		private  decimal _sCONTO1;
        [DataMember]        
		[WellFormedNumber(6,3)]
		[Mandatory]
		public  decimal SCONTO2 
		{ 
			get
			{
				return _sCONTO2; 
			}
			set
			{
				if (!Object.Equals(value,_sCONTO2))
				{
					OnPropertyChanging("SCONTO2");
					_sCONTO2 = value;
					OnPropertyChanged("SCONTO2");
				}
			}
		}
		private  decimal _sCONTO2;
        [DataMember]        
		[WellFormedNumber(6,3)]
		[Mandatory]
		public  decimal SCONTO3 
		{ 
			get
			{
				return _sCONTO3; 
			}
			set
			{
				if (!Object.Equals(value,_sCONTO3))
				{
					OnPropertyChanging("SCONTO3");
					_sCONTO3 = value;
					OnPropertyChanged("SCONTO3");
				}
			}
		}
		private  decimal _sCONTO3;
        [DataMember]        
		[WellFormedNumber(6,3)]
		[Mandatory]
		public  decimal SCONTO4 
		{ 
			get
			{
				return _sCONTO4; 
			}
			set
			{
				if (!Object.Equals(value,_sCONTO4))
				{
					OnPropertyChanging("SCONTO4");
					_sCONTO4 = value;
					OnPropertyChanged("SCONTO4");
				}
			}
		}
		private  decimal _sCONTO4;
        [DataMember]        
		[WellFormedNumber(6,3)]
		[Mandatory]
		public  decimal SCONTO5 
		{ 
			get
			{
				return _sCONTO5; 
			}
			set
			{
				if (!Object.Equals(value,_sCONTO5))
				{
					OnPropertyChanging("SCONTO5");
					_sCONTO5 = value;
					OnPropertyChanged("SCONTO5");
				}
			}
		}
		private  decimal _sCONTO5;
        [DataMember]        
		[WellFormedNumber(6,3)]
		[Mandatory]
		public  decimal SCONTO6 
		{ 
			get
			{
				return _sCONTO6; 
			}
			set
			{
				if (!Object.Equals(value,_sCONTO6))
				{
					OnPropertyChanging("SCONTO6");
					_sCONTO6 = value;
					OnPropertyChanged("SCONTO6");
				}
			}
		}
		private  decimal _sCONTO6;
        [DataMember]        
		[MaxTextLength(63)]
		public  string STIPODOC_DESCR 
		{ 
			get
			{
				return _sTIPODOC_DESCR; 
			}
			set
			{
				if (!Object.Equals(value,_sTIPODOC_DESCR))
				{
					OnPropertyChanging("STIPODOC_DESCR");
					_sTIPODOC_DESCR = value;
					OnPropertyChanged("STIPODOC_DESCR");
				}
			}
		}
		private  string _sTIPODOC_DESCR;
        /// <summary>
        /// Mandatory is only declared here. The field starts null, and the setter accepts null or
        /// text longer than the declared length.
        /// </summary>
        [DataMember]        
		[MaxTextLength(7)]
		[Mandatory]
		public  string TIPOCF 
		{ 
			get
			{
				return _tIPOCF; 
			}
			set
			{
				if (!Object.Equals(value,_tIPOCF))
				{
					OnPropertyChanging("TIPOCF");
					_tIPOCF = value;
					OnPropertyChanged("TIPOCF");
				}
			}
		}
		private  string _tIPOCF;
        /// <summary>
        /// TOT_DOC, TOT_IMP and TOT_IVA are set independently. No code in this class keeps them
        /// consistent with one another, and setting one never updates the others.
        /// </summary>
        [DataMember]        
		[Mandatory]
		[WellFormedNumber(15,2)]
		public  decimal TOT_DOC 
		{ 
			get
			{
				return _tOT_DOC; 
			}
			set
			{
				if (!Object.Equals(value,_tOT_DOC))
				{
					OnPropertyChanging("TOT_DOC");
					_tOT_DOC = value;
					OnPropertyChanged("TOT_DOC");
				}
			}
		}
		private  decimal _tOT_DOC;
        [DataMember]        
		[Mandatory]
		[WellFormedNumber(15,2)]
		public  decimal TOT_IMP 
		{ 
			get
			{
				return _tOT_IMP; 
			}
			set
			{
				if (!Object.Equals(value,_tOT_IMP))
				{
					OnPropertyChanging("TOT_IMP");
					_tOT_IMP = value;
					OnPropertyChanged("TOT_IMP");
				}
			}
		}
		private  decimal _tOT_IMP;
        [DataMember]        
		[Mandatory]
		[WellFormedNumber(15,2)]
		public  decimal TOT_IVA 
		{ 
			get
			{
				return _tOT_IVA; 
			}
			set
			{
				if (!Object.Equals(value,_tOT_IVA))
				{
					OnPropertyChanging("TOT_IVA");
					_tOT_IVA = value;
					OnPropertyChanged("TOT_IVA");
				}
			}
		}
		private  decimal _tOT_IVA;
        [DataMember]        
		[MaxTextLength(3)]
		public  string UM1 
		{ 
			get
			{
				return _uM1; 
			}
			set
			{
				if (!Object.Equals(value,_uM1))
				{
					OnPropertyChanging("UM1");
					_uM1 = value;
					OnPropertyChanged("UM1");
				}
			}
		}
		private  string _uM1;
        [DataMember]        
		[MaxTextLength(3)]
		public  string UM2 
		{ 
			get
			{
				return _uM2; 
			}
			set
			{
				if (!Object.Equals(value,_uM2))
				{
					OnPropertyChanging("UM2");
					_uM2 = value;
					OnPropertyChanged("UM2");
				}
			}
		}
		private  string _uM2;
        [DataMember]        
		[WellFormedNumber(19,6)]
		public  decimal? VALORE_DOC 
		{ 
			get
			{
				return _vALORE_DOC; 
			}
			set
			{
				if (!Object.Equals(value,_vALORE_DOC))
				{
					OnPropertyChanging("VALORE_DOC");
					_vALORE_DOC = value;
					OnPropertyChanged("VALORE_DOC");
				}
			}
		}
		private  decimal? _vALORE_DOC;
        [DataMember]        
		[WellFormedNumber(19,6)]
		public  decimal? VALORE_RES 
		{ 
			get
			{
				return _vALORE_RES; 
			}
			set
			{
				if (!Object.Equals(value,_vALORE_RES))
				{
					OnPropertyChanging("VALORE_RES");
					_vALORE_RES = value;
					OnPropertyChanged("VALORE_RES");
				}
			}
		}
		private  decimal? _vALORE_RES;
        [DataMember]        
		[WellFormedNumber(19,6)]
		public  decimal? VALORE_TRA 
		{ 
			get
			{
				return _vALORE_TRA; 
			}
			set
			{
				if (!Object.Equals(value,_vALORE_TRA))
				{
					OnPropertyChanging("VALORE_TRA");
					_vALORE_TRA = value;
					OnPropertyChanged("VALORE_TRA");
				}
			}
		}
		private  decimal? _vALORE_TRA;
        [DataMember]        
		[MaxTextLength(4)]
		public  string VALUTA_ORIG 
		{ 
			get
			{
				return _vALUTA_ORIG; 
			}
			set
			{
				if (!Object.Equals(value,_vALUTA_ORIG))
				{
					OnPropertyChanging("VALUTA_ORIG");
					_vALUTA_ORIG = value;
					OnPropertyChanged("VALUTA_ORIG");
				}
			}
		}
		private  string _vALUTA_ORIG;
        [DataMember]        
		[WellFormedNumber(10,0)]
		public  decimal? VDO11_INDSTATODOC 
		{ 
			get
			{
				return _vDO11_INDSTATODOC; 
			}
			set
			{
				if (!Object.Equals(value,_vDO11_INDSTATODOC))
				{
					OnPropertyChanging("VDO11_INDSTATODOC");
					_vDO11_INDSTATODOC = value;
					OnPropertyChanged("VDO11_INDSTATODOC");
				}
			}
		}
		private  decimal? _vDO11_INDSTATODOC;
        /// <summary>
        /// A non-nullable int, while VDO11_INDSTATODOC above is a nullable decimal, so the two are
        /// read differently: this one is never null and starts at 0.
        /// </summary>
        [DataMember]        
		[Mandatory]
		[WellFormedNumber(10,0)]
		public  int VFW_INDSTATORIGA 
		{ 
			get
			{
				return _vFW_INDSTATORIGA; 
			}
			set
			{
				if (!Object.Equals(value,_vFW_INDSTATORIGA))
				{
					OnPropertyChanging("VFW_INDSTATORIGA");
					_vFW_INDSTATORIGA = value;
					OnPropertyChanged("VFW_INDSTATORIGA");
				}
			}
		}
		private  int _vFW_INDSTATORIGA;
		#endregion
				
	
			/// <summary>
			/// Reads the key through the IEntityWithKey interface and casts it to the typed key. A
			/// null key comes back as null, and a key of another type makes the cast throw
			/// InvalidCastException. The CreateKey overloads below build keys of this type.
			/// </summary>
			public FlussoGraficoTestateMGKey CurrentKey { get { return (FlussoGraficoTestateMGKey)((IEntityWithKey)this).CurrentKey; } }
        #region Equals and GetHashCode implementation
        /// <summary>
        /// Equality is decided in stages, each able to return false early: the base comparison,
        /// then ID_RIGA, then the base's CustomEqualityEvaluationForAddedItems, and finally
        /// ExtendEquals when the instance implements ICanExtendEntityEquals. Without that interface
        /// the method returns true after the first three stages. Other fields, such as PREZZO1 or
        /// ID, are not compared here.
        /// </summary>
        public override bool Equals(object obj)
        {
           bool retVal = base.Equals(obj);
           if (!retVal)  return false;
            // This cast relies on base.Equals having already returned true for obj.
            FlussoGraficoTestateMG other = (FlussoGraficoTestateMG)obj;
            // Both longs are boxed and compared with Object.Equals, which for two longs is plain
            // numeric equality: 42 against 42 passes, while 42 against 43 returns false.
            retVal = (Object.Equals((object)this.ID_RIGA, (object)other.ID_RIGA));
            if (!retVal) return false;
            retVal = this.CustomEqualityEvaluationForAddedItems(other);
            if (!retVal) return false;
            // The as-cast gives null when the runtime type does not implement the interface, and
            // equality then ends with true.
            ICanExtendEntityEquals<FlussoGraficoTestateMG> extended = this as ICanExtendEntityEquals<FlussoGraficoTestateMG>;
            if (extended == null)  return true;
            return extended.ExtendEquals((FlussoGraficoTestateMG)other);
        } 
        /// <summary>
        /// Uses only ID_RIGA, matching Equals: any two equal instances share ID_RIGA and so the
        /// same base hash. long.GetHashCode XORs the low and high 32 bits, so ID_RIGA 42 hashes to
        /// 42. With an extension, that value is XORed with ExtendGetHashCode, which must agree with
        /// ExtendEquals for equal instances to keep equal hashes.
        /// </summary>
        public override int GetHashCode()
        {
            int result = this.ID_RIGA.GetHashCode();
            ICanExtendEntityEquals<FlussoGraficoTestateMG> extended = this as ICanExtendEntityEquals<FlussoGraficoTestateMG>;
            if (extended == null) return result;
            return result ^ extended.ExtendGetHashCode();
        } 
        /// <summary>
        /// Casting to object makes the null checks plain reference comparisons instead of recursive
        /// calls to this operator. Traced: null == null gives true, null == x gives false, and in
        /// every other case, including x == null, the call goes to x.Equals.
        /// </summary>
        public static bool operator ==(FlussoGraficoTestateMG obj, FlussoGraficoTestateMG other)
        {			
           return (object)obj == null ? (object)other == null : obj.Equals((object)other);
        }
        /// <summary>
        /// Defined as the negation of ==, so the two can never disagree; C# requires both operators
        /// to be declared together.
        /// </summary>
        public static bool operator !=(FlussoGraficoTestateMG obj, FlussoGraficoTestateMG other)
        {			
           return !(obj == other);
        }
        #endregion
        
        #region Key class definition
        /// <summary>
        /// A single ID_RIGA value. It lives in the key itself, or, when the key has an owning
        /// entity, it is read from and written to that entity.
        /// </summary>
        [DataContract(IsReference = true)]
        public class FlussoGraficoTestateMGKey : BaseKey
        {
            /// <summary>
            /// Builds a key with no entity; while EntityOwner stays null, ID_RIGA lives in the
            /// private field and reads 0 until assigned.
            /// </summary>
            public FlussoGraficoTestateMGKey()
            {}
            /// <summary>
            /// Hands the entity to BaseKey. Once EntityOwner is set, ID_RIGA reads and writes
            /// through that entity.
            /// </summary>
            public FlussoGraficoTestateMGKey(FlussoGraficoTestateMG currentEntity) : base(currentEntity)
            {}
            
            [DataMember]
            public long ID_RIGA
            {
                // With an owner, the entity's current ID_RIGA wins over the private field. A key
                // bound to an entity whose ID_RIGA is later set to 9 reads 9, even though the
                // private field still holds 0.
                get { return EntityOwner == null ? _iD_RIGA : ((FlussoGraficoTestateMG)EntityOwner).ID_RIGA; }
                set 
                { 
                // The private field is always updated. With an owner, the value also goes through
                // the entity's setter, which raises its change notifications when the value
                // differs, so assigning 9 through the key changes the entity's identity and hash
                // code exactly as a direct assignment would.
                _iD_RIGA = value; 
                  if (EntityOwner != null) 
                  {
                     ((FlussoGraficoTestateMG)EntityOwner).ID_RIGA = value;
                  }
                }
            }
            /// <summary>
            /// Read only while EntityOwner is null; with an owner, the getter ignores it.
            /// </summary>
            private long _iD_RIGA;
            
        }
        #endregion
             
        #region Database Informations
        /// <summary>
        /// One constant per property, each string identical to its property name, for code that
        /// must name a property or column as text. Being const, the strings are copied into calling
        /// assemblies at compile time, so changing one requires recompiling those callers.
        /// </summary>
        public static class DatabaseInformations
        {
					public const string ALIVA = "ALIVA";
					public const string ARTCLIFOR = "ARTCLIFOR";
					public const string CODDEP = "CODDEP";
					public const string COLLI_DOC = "COLLI_DOC";
					public const string COLLI_RES = "COLLI_RES";
					public const string COLLI_TRA = "COLLI_TRA";
					public const string CONF_PERDEL = "CONF_PERDEL";
					public const string CONF_PERRIC = "CONF_PERRIC";
					public const string CONTOMERCE = "CONTOMERCE";
					public const string COSTOTOTRIGA = "COSTOTOTRIGA";
					public const string COSUNIRIGQTA1 = "COSUNIRIGQTA1";
					public const string DESCRCONTOMERCE = "DESCRCONTOMERCE";
					public const string DESCRDEP = "DESCRDEP";
					public const string FA_CODABB = "FA_CODABB";
					public const string FA_DESCRABB = "FA_DESCRABB";
					public const string FATCON = "FATCON";
					public const string FLG_DATIVARIATI = "FLG_DATIVARIATI";
					public const string FLGDAEVADERE = "FLGDAEVADERE";
					public const string FLGEVASO = "FLGEVASO";
					public const string FLGEVASOPARZ = "FLGEVASOPARZ";
					public const string FLGSTPART = "FLGSTPART";
					public const string ID = "ID";
					public const string ID_RIGA = "ID_RIGA";
					public const string IMPORTORIGA = "IMPORTORIGA";
					public const string IMPORTORIGA_VAL = "IMPORTORIGA_VAL";
					public const string INDSTATODOC = "INDSTATODOC";
					public const string INDSTATORIGA = "INDSTATORIGA";
					public const string MAGIMP = "MAGIMP";
					public const string MAGPER1 = "MAGPER1";
					public const string MAGPER2 = "MAGPER2";
					public const string MARTOTIMP = "MARTOTIMP";
					public const string MARUNIQTA1 = "MARUNIQTA1";
					public const string MG3G_FLGGESBLOCCHI = "MG3G_FLGGESBLOCCHI";
					public const string PREZZO1 = "PREZZO1";
					public const string PREZZO2 = "PREZZO2";
					public const string PREZZOCF = "PREZZOCF";
					public const string PREZZONETTO1 = "PREZZONETTO1";
					public const string PREZZONETTO1_VAL = "PREZZONETTO1_VAL";
					public const string PREZZONETTO2 = "PREZZONETTO2";
					public const string PREZZONETTO2_VAL = "PREZZONETTO2_VAL";
					public const string QTA1_DOC = "QTA1_DOC";
					public const string QTA1_RES = "QTA1_RES";
					public const string QTA1_TRA = "QTA1_TRA";
					public const string QTA2_DOC = "QTA2_DOC";
					public const string QTA2_RES = "QTA2_RES";
					public const string QTA2_TRA = "QTA2_TRA";
					public const string SCIMP = "SCIMP";
					public const string SCONTO1 = "SCONTO1";
					public const string SCONTO2 = "SCONTO2";
					public const string SCONTO3 = "SCONTO3";
					public const string SCONTO4 = "SCONTO4";
					public const string SCONTO5 = "SCONTO5";
					public const string SCONTO6 = "SCONTO6";
					public const string STIPODOC_DESCR = "STIPODOC_DESCR";
					public const string TIPOCF = "TIPOCF";
					public const string TOT_DOC = "TOT_DOC";
					public const string TOT_IMP = "TOT_IMP";
					public const string TOT_IVA = "TOT_IVA";
					public const string UM1 = "UM1";
					public const string UM2 = "UM2";
					public const string VALORE_DOC = "VALORE_DOC";
					public const string VALORE_RES = "VALORE_RES";
					public const string VALORE_TRA = "VALORE_TRA";
					public const string VALUTA_ORIG = "VALUTA_ORIG";
					public const string VDO11_INDSTATODOC = "VDO11_INDSTATODOC";
					public const string VFW_INDSTATORIGA = "VFW_INDSTATORIGA";

        }
        #endregion
        #region Informations definition
        /// <summary>
        /// Adds the entity name and its set name, which is the entity name followed by "Set", to
        /// the same per-property constants. Those constants repeat DatabaseInformations, so a
        /// renamed property must be updated in both classes and in its notification strings.
        /// </summary>
        public static class Informations
 		{
			public const string EntityName = "FlussoGraficoTestateMG";
			public const string EntitySetName = "FlussoGraficoTestateMGSet";
					public const string ALIVA = "ALIVA";
					public const string ARTCLIFOR = "ARTCLIFOR";
					public const string CODDEP = "CODDEP";
					public const string COLLI_DOC = "COLLI_DOC";
					public const string COLLI_RES = "COLLI_RES";
					public const string COLLI_TRA = "COLLI_TRA";
					public const string CONF_PERDEL = "CONF_PERDEL";
					public const string CONF_PERRIC = "CONF_PERRIC";
					public const string CONTOMERCE = "CONTOMERCE";
					public const string COSTOTOTRIGA = "COSTOTOTRIGA";
					public const string COSUNIRIGQTA1 = "COSUNIRIGQTA1";
					public const string DESCRCONTOMERCE = "DESCRCONTOMERCE";
					public const string DESCRDEP = "DESCRDEP";
					public const string FA_CODABB = "FA_CODABB";
					public const string FA_DESCRABB = "FA_DESCRABB";
					public const string FATCON = "FATCON";
					public const string FLG_DATIVARIATI = "FLG_DATIVARIATI";
					public const string FLGDAEVADERE = "FLGDAEVADERE";
					public const string FLGEVASO = "FLGEVASO";
					public const string FLGEVASOPARZ = "FLGEVASOPARZ";
					public const string FLGSTPART = "FLGSTPART";
					public const string ID = "ID";
					public const string ID_RIGA = "ID_RIGA";
					public const string IMPORTORIGA = "IMPORTORIGA";
					public const string IMPORTORIGA_VAL = "IMPORTORIGA_VAL";
					public const string INDSTATODOC = "INDSTATODOC";
					public const string INDSTATORIGA = "INDSTATORIGA";
					public const string MAGIMP = "MAGIMP";
					public const string MAGPER1 = "MAGPER1";
					public const string MAGPER2 = "MAGPER2";
					public const string MARTOTIMP = "MARTOTIMP";
					public const string MARUNIQTA1 = "MARUNIQTA1";
					public const string MG3G_FLGGESBLOCCHI = "MG3G_FLGGESBLOCCHI";
					public const string PREZZO1 = "PREZZO1";
					public const string PREZZO2 = "PREZZO2";
					public const string PREZZOCF = "PREZZOCF";
					public const string PREZZONETTO1 = "PREZZONETTO1";
					public const string PREZZONETTO1_VAL = "PREZZONETTO1_VAL";
					public const string PREZZONETTO2 = "PREZZONETTO2";
					public const string PREZZONETTO2_VAL = "PREZZONETTO2_VAL";
					public const string QTA1_DOC = "QTA1_DOC";
					public const string QTA1_RES = "QTA1_RES";
					public const string QTA1_TRA = "QTA1_TRA";
					public const string QTA2_DOC = "QTA2_DOC";
					public const string QTA2_RES = "QTA2_RES";
					public const string QTA2_TRA = "QTA2_TRA";
					public const string SCIMP = "SCIMP";
					public const string SCONTO1 = "SCONTO1";
					public const string SCONTO2 = "SCONTO2";
					public const string SCONTO3 = "SCONTO3";
					public const string SCONTO4 = "SCONTO4";
					public const string SCONTO5 = "SCONTO5";
					public const string SCONTO6 = "SCONTO6";
					public const string STIPODOC_DESCR = "STIPODOC_DESCR";
					public const string TIPOCF = "TIPOCF";
					public const string TOT_DOC = "TOT_DOC";
					public const string TOT_IMP = "TOT_IMP";
					public const string TOT_IVA = "TOT_IVA";
					public const string UM1 = "UM1";
					public const string UM2 = "UM2";
					public const string VALORE_DOC = "VALORE_DOC";
					public const string VALORE_RES = "VALORE_RES";
					public const string VALORE_TRA = "VALORE_TRA";
					public const string VALUTA_ORIG = "VALUTA_ORIG";
					public const string VDO11_INDSTATODOC = "VDO11_INDSTATODOC";
					public const string VFW_INDSTATORIGA = "VFW_INDSTATORIGA";
			
		}
        #endregion
			
        /// <summary>
        /// Returns a standalone key whose ID_RIGA is held in the key itself and reads 0 until
        /// assigned.
        /// </summary>
        public override IEntityKey CreateKey()
        {
           return new FlussoGraficoTestateMGKey();
        }

        /// <summary>
        /// Builds a key bound to the given entity, so its ID_RIGA follows that entity. The cast
        /// throws InvalidCastException when currentEntity is another entity type, and a null
        /// argument reaches the key constructor as null.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
           return new FlussoGraficoTestateMGKey((FlussoGraficoTestateMG)currentEntity);
        }
     }
}
