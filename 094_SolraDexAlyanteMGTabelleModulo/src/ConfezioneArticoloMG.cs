/*
 * Holds one MG68_CONFART row as a change-notifying entity whose identity is the four values
 * CodArtMg66, DittaCg18, OpzioneMg5e and CodConfezMg96. The first three are read from the
 * ArticoloMG Parent while one is attached, and otherwise from private copies that the Parent
 * setter keeps filled. CodConfezMg96 is copied from the ConfezioneMG relation whenever that
 * relation is assigned. Most scalar setters skip unchanged values and otherwise wrap the
 * assignment in OnPropertyChanging and OnPropertyChanged under the property's name. The nested
 * ConfezioneArticoloMGKey reads and writes the same four values through its owning entity when it
 * has one, which keeps entity and key in step. Equals and GetHashCode work on those four values
 * plus whatever the base class and an optional ICanExtendEntityEquals implementation add.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	///  Encapsulates behaviour for  ConfezioneArticoloMG entity.
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(ConfezioneArticoloMG_Validations))]
	
	public class ConfezioneArticoloMG : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<ConfezioneArticoloMG.ConfezioneArticoloMGKey>
	{
		// metadata
		
		public static class Informations
		{
			/// <summary>
			/// Plain-string names for the entity and its set; the property-name constants that
			/// follow use the same text the setters pass as literals to OnPropertyChanging and
			/// OnPropertyChanged, so a renamed property needs both places changed together.
			/// </summary>
			public const string EntityName = "ConfezioneArticoloMG";
			public const string EntitySetName = "ConfezioneArticoloMGSet";
			
			public const string Altez = "Altez";
			
			public const string Altezcollo = "Altezcollo";
			
			public const string Capac = "Capac";
			
			public const string Classemaxstoc = "Classemaxstoc";
			
			public const string CodArtMg66 = "CodArtMg66";
			
			public const string CodConfezMg96 = "CodConfezMg96";
			
			public const string Collixbancale = "Collixbancale";
			
			public const string Collixstrato = "Collixstrato";
			
			public const string Confxcollo = "Confxcollo";
			
			public const string DittaCg18 = "DittaCg18";
			
			public const string FlgConfpref = "FlgConfpref";
			
			public const string IdmediaCg99 = "IdmediaCg99";
			
			public const string Largh = "Largh";
			
			public const string Larghcollo = "Larghcollo";
			
			public const string OpzioneMg5e = "OpzioneMg5e";
			
			public const string Pesol = "Pesol";
			
			public const string Peson = "Peson";
			
			public const string Prof = "Prof";
			
			public const string Profcollo = "Profcollo";
			
			public const string Pzconf = "Pzconf";
			
			public const string Umcapac = "Umcapac";
			
			public const string Umdimen = "Umdimen";
			
			public const string Umpeso = "Umpeso";
			
			public const string Umvolume = "Umvolume";
			
			public const string Volume = "Volume";
			
			// references
			
			public const string Parent = "Parent";
			
			/// <summary>
			/// Reference names for the two navigation properties; the ConfezioneMG text is also the
			/// literal that SetExternal_ConfezioneMG_FromKey passes to LoadExternal.
			/// </summary>
			public const string ConfezioneMG = "ConfezioneMG";
		}
		
		public static class DatabaseInformations
		{
			/// <summary>
			/// Each column constant below pairs with the same-named member of Informations, so the
			/// two classes together translate a property name into its MG68_CONFART column name.
			/// </summary>
			public const string TableName = "MG68_CONFART";
			
			public const string Altez = "MG68_ALTEZ";
			public const string Altezcollo = "MG68_ALTEZCOLLO";
			public const string Capac = "MG68_CAPAC";
			public const string Classemaxstoc = "MG68_CLASSEMAXSTOC";
			public const string CodArtMg66 = "MG68_CODART_MG66";
			public const string CodConfezMg96 = "MG68_CODCONFEZ_MG96";
			public const string Collixbancale = "MG68_COLLIXBANCALE";
			public const string Collixstrato = "MG68_COLLIXSTRATO";
			public const string Confxcollo = "MG68_CONFXCOLLO";
			public const string DittaCg18 = "MG68_DITTA_CG18";
			public const string FlgConfpref = "MG68_FLGCONFPREF";
			public const string IdmediaCg99 = "MG68_IDMEDIA_CG99";
			public const string Largh = "MG68_LARGH";
			public const string Larghcollo = "MG68_LARGHCOLLO";
			public const string OpzioneMg5e = "MG68_OPZIONE_MG5E";
			public const string Pesol = "MG68_PESOL";
			public const string Peson = "MG68_PESON";
			public const string Prof = "MG68_PROF";
			public const string Profcollo = "MG68_PROFCOLLO";
			public const string Pzconf = "MG68_PZCONF";
			public const string Umcapac = "MG68_UMCAPAC";
			public const string Umdimen = "MG68_UMDIMEN";
			public const string Umpeso = "MG68_UMPESO";
			public const string Umvolume = "MG68_UMVOLUME";
			public const string Volume = "MG68_VOLUME";
		}
		
		/// <summary>
		/// Registers the metadata class with TypeDescriptor so that code reading attributes through
		/// TypeDescriptor sees those declared on ConfezioneArticoloMG_Validations as if they were
		/// on this type; as a static constructor it runs once, before the type is first used.
		/// </summary>
		static ConfezioneArticoloMG()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ConfezioneArticoloMG), typeof(ConfezioneArticoloMG_Validations)), typeof(ConfezioneArticoloMG));
		}
	
		// properties
		
		private decimal _altez;
		
		/// <summary>
		/// Setter pattern shared by the plain scalar properties: object.Equals boxes both values
		/// and compares them, so assigning the current value raises no events. Decimal equality is
		/// numeric, so with 1.0m stored, assigning 1.00m is skipped and the stored scale stays at
		/// one digit.
		/// </summary>
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		[Mandatory]
		public decimal Altez
		{
			get
			{
				return _altez;
			}
		set
		{
		        if (!object.Equals(value, _altez))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Altez");
		            _altez = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Altez");
		        }
			}
		}
		
		/// <summary>
		/// For the nullable decimals object.Equals treats two nulls as equal, so clearing an
		/// already null value raises nothing, while going from 2.5m to null fires both events.
		/// </summary>
		private decimal? _altezcollo;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		public decimal? Altezcollo
		{
			get
			{
				return _altezcollo;
			}
		set
		{
		        if (!object.Equals(value, _altezcollo))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Altezcollo");
		            _altezcollo = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Altezcollo");
		        }
			}
		}
		
		private decimal _capac;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		[Mandatory]
		public decimal Capac
		{
			get
			{
				return _capac;
			}
		set
		{
		        if (!object.Equals(value, _capac))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Capac");
		            _capac = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Capac");
		        }
			}
		}
		
		private decimal? _classemaxstoc;
		
		[DataMember]
		
		[WellFormedNumber(4, 0)]		
		public decimal? Classemaxstoc
		{
			get
			{
				return _classemaxstoc;
			}
		set
		{
		        if (!object.Equals(value, _classemaxstoc))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Classemaxstoc");
		            _classemaxstoc = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Classemaxstoc");
		        }
			}
		}
		
					/// <summary>
					/// Fallback copy of the first key part, read by the getter only while no Parent
					/// is attached; the Parent setter refreshes it, so after a detach it still
					/// holds the last parent's value.
					/// </summary>
					private string _codArtMg66;
			
			[DataMember]
			[MaxTextLength(25)]			[Mandatory]
			internal string CodArtMg66
			{
	            // parent key should be used in edit
	            get { return (this.Parent != null ? (string)this.Parent.GetPropertyValue("CodiceArticoloMG") : _codArtMg66); }
	            // Two paths: with no Parent and a new value, the change is announced and pushed
	            // into CurrentKey; in every other case the field is written silently. The field is
	            // assigned before CurrentKey because, when the key writes back to its owning
	            // entity, the re-entrant call then finds an equal value and takes the silent
	            // branch instead of starting another round of events.
	            private set
				{
	                if (!object.Equals(value, _codArtMg66) &&
	                    (this.Parent == null))
	                {
			            // Call OnPropertyChanging
			            OnPropertyChanging("CodArtMg66");
			            
			            _codArtMg66 = value;
			            CurrentKey.CodArtMg66 = value;
			            
			            // Call OnPropertyChanged
			            OnPropertyChanged("CodArtMg66");
	                }
	                else
	                {
			            // whithout events
			            _codArtMg66 = value;
					}
				}
			}

		/// <summary>
		/// Fourth key part, with no parent fallback and an internal setter, normally filled by the
		/// ConfezioneMG setter. Unlike the three parent-derived parts it never writes CurrentKey; a
		/// key with an owner reads it back through that owner instead.
		/// </summary>
		private string _codConfezMg96;
		
		[DataMember]
		
		[UpperCase]		
		[Mandatory]		
		[MaxTextLength(12)]		
		public string CodConfezMg96
		{
			get
			{
				return _codConfezMg96;
			}
		
			internal set
			{
		        if (!object.Equals(value, _codConfezMg96))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("CodConfezMg96");
		            _codConfezMg96 = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("CodConfezMg96");
		        }
			}
		}
		
		private decimal _collixbancale;
		
		[DataMember]
		
		[WellFormedNumber(9, 3)]		
		[Mandatory]
		public decimal Collixbancale
		{
			get
			{
				return _collixbancale;
			}
		set
		{
		        if (!object.Equals(value, _collixbancale))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Collixbancale");
		            _collixbancale = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Collixbancale");
		        }
			}
		}
		
		private decimal? _collixstrato;
		
		[DataMember]
		
		[WellFormedNumber(9, 3)]		
		public decimal? Collixstrato
		{
			get
			{
				return _collixstrato;
			}
		set
		{
		        if (!object.Equals(value, _collixstrato))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Collixstrato");
		            _collixstrato = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Collixstrato");
		        }
			}
		}
		
		private decimal _confxcollo;
		
		[DataMember]
		
		[WellFormedNumber(9, 3)]		
		[Mandatory]
		public decimal Confxcollo
		{
			get
			{
				return _confxcollo;
			}
		set
		{
		        if (!object.Equals(value, _confxcollo))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Confxcollo");
		            _confxcollo = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Confxcollo");
		        }
			}
		}
		
					/// <summary>
					/// Same parent-first pattern as CodArtMg66, but the parent's Ditta value is
					/// unboxed to decimal, so the parent must return a boxed decimal for that cast
					/// to succeed.
					/// </summary>
					private decimal _dittaCg18;
			
			[DataMember]
			[WellFormedNumber(5, 0)]			[Mandatory]
			internal decimal DittaCg18
			{
	            // parent key should be used in edit
	            get { return (this.Parent != null ? (decimal)this.Parent.GetPropertyValue("Ditta") : _dittaCg18); }
	            // Mirrors the CodArtMg66 setter: announce and update CurrentKey only when detached
	            // and changed, otherwise store silently; the Parent setter depends on that silent
	            // branch.
	            private set
				{
	                if (!object.Equals(value, _dittaCg18) &&
	                    (this.Parent == null))
	                {
			            // Call OnPropertyChanging
			            OnPropertyChanging("DittaCg18");
			            
			            _dittaCg18 = value;
			            CurrentKey.DittaCg18 = value;
			            
			            // Call OnPropertyChanged
			            OnPropertyChanged("DittaCg18");
	                }
	                else
	                {
			            // whithout events
			            _dittaCg18 = value;
					}
				}
			}

		private decimal _flgConfpref;
		
		[DataMember]
		
		[WellFormedNumber(1, 0)]		
		[Mandatory]
		public decimal FlgConfpref
		{
			get
			{
				return _flgConfpref;
			}
		set
		{
		        if (!object.Equals(value, _flgConfpref))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("FlgConfpref");
		            _flgConfpref = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("FlgConfpref");
		        }
			}
		}
		
		private decimal? _idmediaCg99;
		
		[DataMember]
		
		[WellFormedNumber(12, 0)]		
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
		            // Call OnPropertyChanging
		            OnPropertyChanging("IdmediaCg99");
		            _idmediaCg99 = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("IdmediaCg99");
		        }
			}
		}
		
		private decimal _largh;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		[Mandatory]
		public decimal Largh
		{
			get
			{
				return _largh;
			}
		set
		{
		        if (!object.Equals(value, _largh))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Largh");
		            _largh = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Largh");
		        }
			}
		}
		
		private decimal? _larghcollo;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		public decimal? Larghcollo
		{
			get
			{
				return _larghcollo;
			}
		set
		{
		        if (!object.Equals(value, _larghcollo))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Larghcollo");
		            _larghcollo = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Larghcollo");
		        }
			}
		}
		
					/// <summary>
					/// Third parent-derived key part; it reads the parent's property of the same
					/// name, OpzioneMg5e, whereas the other two read CodiceArticoloMG and Ditta.
					/// </summary>
					private string _opzioneMg5e;
			
			[DataMember]
			[MaxTextLength(20)]			internal string OpzioneMg5e
			{
	            // parent key should be used in edit
	            get { return (this.Parent != null ? (string)this.Parent.GetPropertyValue("OpzioneMg5e") : _opzioneMg5e); }
	            // Same two-path rule as the other parent-derived setters; while a Parent is
	            // attached the value written here is only a fallback and the getter keeps
	            // returning the parent's value.
	            private set
				{
	                if (!object.Equals(value, _opzioneMg5e) &&
	                    (this.Parent == null))
	                {
			            // Call OnPropertyChanging
			            OnPropertyChanging("OpzioneMg5e");
			            
			            _opzioneMg5e = value;
			            CurrentKey.OpzioneMg5e = value;
			            
			            // Call OnPropertyChanged
			            OnPropertyChanged("OpzioneMg5e");
	                }
	                else
	                {
			            // whithout events
			            _opzioneMg5e = value;
					}
				}
			}

		private decimal _pesol;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		[Mandatory]
		public decimal Pesol
		{
			get
			{
				return _pesol;
			}
		set
		{
		        if (!object.Equals(value, _pesol))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Pesol");
		            _pesol = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Pesol");
		        }
			}
		}
		
		private decimal _peson;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		[Mandatory]
		public decimal Peson
		{
			get
			{
				return _peson;
			}
		set
		{
		        if (!object.Equals(value, _peson))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Peson");
		            _peson = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Peson");
		        }
			}
		}
		
		private decimal _prof;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		[Mandatory]
		public decimal Prof
		{
			get
			{
				return _prof;
			}
		set
		{
		        if (!object.Equals(value, _prof))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Prof");
		            _prof = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Prof");
		        }
			}
		}
		
		private decimal? _profcollo;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		public decimal? Profcollo
		{
			get
			{
				return _profcollo;
			}
		set
		{
		        if (!object.Equals(value, _profcollo))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Profcollo");
		            _profcollo = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Profcollo");
		        }
			}
		}
		
		private decimal _pzconf;
		
		[DataMember]
		
		[WellFormedNumber(9, 3)]		
		[Mandatory]
		public decimal Pzconf
		{
			get
			{
				return _pzconf;
			}
		set
		{
		        if (!object.Equals(value, _pzconf))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Pzconf");
		            _pzconf = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Pzconf");
		        }
			}
		}
		
		/// <summary>
		/// String setters compare with object.Equals, which is ordinal and case-sensitive for
		/// strings, so a value differing only in letter case counts as a change and raises both
		/// events.
		/// </summary>
		private string _umcapac;
		
		[DataMember]
		
		[MaxTextLength(3)]		public string Umcapac
		{
			get
			{
				return _umcapac;
			}
		set
		{
		        if (!object.Equals(value, _umcapac))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Umcapac");
		            _umcapac = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Umcapac");
		        }
			}
		}
		
		private string _umdimen;
		
		[DataMember]
		
		[MaxTextLength(3)]		public string Umdimen
		{
			get
			{
				return _umdimen;
			}
		set
		{
		        if (!object.Equals(value, _umdimen))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Umdimen");
		            _umdimen = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Umdimen");
		        }
			}
		}
		
		private string _umpeso;
		
		[DataMember]
		
		[MaxTextLength(3)]		
		public string Umpeso
		{
			get
			{
				return _umpeso;
			}
		set
		{
		        if (!object.Equals(value, _umpeso))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Umpeso");
		            _umpeso = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Umpeso");
		        }
			}
		}
		
		private string _umvolume;
		
		[DataMember]
		
		[MaxTextLength(3)]		public string Umvolume
		{
			get
			{
				return _umvolume;
			}
		set
		{
		        if (!object.Equals(value, _umvolume))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Umvolume");
		            _umvolume = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Umvolume");
		        }
			}
		}
		
		private decimal _volume;
		
		[DataMember]
		
		[WellFormedNumber(10, 4)]		
		[Mandatory]
		public decimal Volume
		{
			get
			{
				return _volume;
			}
		set
		{
		        if (!object.Equals(value, _volume))
		        {
		            // Call OnPropertyChanging
		            OnPropertyChanging("Volume");
		            _volume = value;
		            
				// Call OnPropertyChanged
		            OnPropertyChanged("Volume");
		        }
			}
		}
		
	
		
		/// <summary>
		/// Hides the base CurrentKey with the typed key by casting what IEntityWithKey returns;
		/// both CreateKey overrides below build a ConfezioneArticoloMGKey, which is what this cast
		/// expects.
		/// </summary>
		public new ConfezioneArticoloMGKey CurrentKey
		{
		    get { return (ConfezioneArticoloMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		
		[DataMember]
		public ArticoloMG Parent
		{
			// The parent lives in the base ParentEntity slot; the as-cast yields null both when
			// nothing is attached and when the attached parent is not an ArticoloMG.
			get { return ((IEntity)this).ParentEntity as ArticoloMG; }
			internal set
			{
		        if (!object.Equals(value, ((IEntity)this).ParentEntity))
		        {
		        	OnPropertyChanging("Parent");

		        	((IEntity)this).ParentEntity = value; 

		            // Copies the three key parts from the new parent. ParentEntity is already set
		            // at this point, so each private setter takes its silent branch: the fields
		            // fill without events and without touching CurrentKey. Setting Parent to null
		            // skips this block, leaving the getters to fall back on the values copied from
		            // the last parent.
		            if (value != null)
		            {
		                
		                    CodArtMg66 = (string)Parent.GetPropertyValue("CodiceArticoloMG");
				
		                    DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
				
		                    OpzioneMg5e = (string)Parent.GetPropertyValue("OpzioneMg5e");
				
		            }
		            
		            // Raised after the key fields are refreshed, so a handler reading the key
		            // parts here already sees the new parent's values.
		            OnPropertyChanged("Parent");				
		        }
			}
		}
		
		
		private ConfezioneMG _confezioneMG;
		
		[DataMember]
		[Mandatory]
		
		[ExternalRelation]
		public ConfezioneMG ConfezioneMG
		{
			get
			{
				return _confezioneMG;
			}
		set
		{
		        // Assigning an equal relation does nothing at all, including not refreshing
		        // CodConfezMg96.
		        if (!object.Equals(value, _confezioneMG))
		        {
		        	OnPropertyChanging("ConfezioneMG");

		            _confezioneMG = value;
		            // Keeps the key part in step with the relation: CodConfez of the new entity,
		            // or null when cleared. The CodConfezMg96 events therefore fire nested between
		            // the ConfezioneMG changing and changed events.
		            if (value != null)
		               this.CodConfezMg96 = (string)this.ConfezioneMG.GetPropertyValue("CodConfez");
		            else
		                this.CodConfezMg96 = null;		            
		            OnPropertyChanged("ConfezioneMG");
		        }
			}
		}
		
		/// <summary>
		/// Sets the external relationship using the key of foreign entity
		/// </summary>
		public void SetExternal_ConfezioneMG_FromKey(ConfezioneMG.ConfezioneMGKey externalKey)
		{
			// The relation name passed here is the same text as the ConfezioneMG property and
			// Informations.ConfezioneMG, so these must be kept in step if the property is renamed.
			LoadExternal("ConfezioneMG", externalKey);
			
		}
		
		public override bool Equals(object obj)
		{
		    // The base comparison is checked first; the cast below assumes obj is a
		    // ConfezioneArticoloMG once it has passed.
		    if (!base.Equals(obj))
		        return false;
		    
		    // Only the four key parts are compared, through their getters, so parent-derived
		    // values count; non-key properties such as Altez or Volume take no part, and two
		    // instances differing only in those are equal when the remaining checks pass.
		    ConfezioneArticoloMG other = (ConfezioneArticoloMG)obj;
		    
			// business properties
			if (!object.Equals(this.CodArtMg66, other.CodArtMg66)) return false;
			if (!object.Equals(this.CodConfezMg96, other.CodConfezMg96)) return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.OpzioneMg5e, other.OpzioneMg5e)) return false;
			// added properties evaluation
			if (!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
		
			// If the runtime type also implements ICanExtendEntityEquals, its ExtendEquals gets
			// the last word; otherwise the checks above decide.
			ICanExtendEntityEquals<ConfezioneArticoloMG> extThis = this as ICanExtendEntityEquals<ConfezioneArticoloMG>;
			if (extThis == null)
				return true;
			
			return extThis.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// XOR of the four key hashes, with a null string contributing 0. XOR is order-blind,
			// so CodArtMg66 "A" with CodConfezMg96 "B" hashes the same as the reverse; Equals
			// still tells them apart. The hash follows the current key values, including those
			// read from Parent, so an instance whose key or parent changes while held in a
			// hash-based collection moves to a different bucket.
			int result = 
			(CodArtMg66 != null ? CodArtMg66.GetHashCode() : 0) ^
			(CodConfezMg96 != null ? CodConfezMg96.GetHashCode() : 0) ^
			DittaCg18.GetHashCode() ^
			(OpzioneMg5e != null ? OpzioneMg5e.GetHashCode() : 0);

			// Mixes in the extension's hash only when the same optional interface used by Equals
			// is present, keeping equal instances on equal hashes.
			ICanExtendEntityEquals<ConfezioneArticoloMG> extThis = this as ICanExtendEntityEquals<ConfezioneArticoloMG>;
			if (extThis == null)
				return result;
			
			return result ^ extThis.ExtendGetHashCode();
		}

		// operators
	    public static bool operator ==(ConfezioneArticoloMG obj, ConfezioneArticoloMG other)
	    {
	        // Tests null through an object cast so the operator does not call itself: two nulls
	        // are equal, a null left side against an instance is not, and a non-null left side
	        // defers to Equals.
	        if ((object)obj == null)
	            return (object)other == null;
	        
	        return obj.Equals(other);
	    }

	    public static bool operator !=(ConfezioneArticoloMG obj, ConfezioneArticoloMG other)
	    {
	        return !(obj == other);
	    }

		#region IEntityWithTypedKey<> specialized methods

		/// <summary>
		/// Builds a key through the parameterless constructor; a key without an EntityOwner reads
		/// and writes only its own fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new ConfezioneArticoloMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity) 
		{
			// The cast throws InvalidCastException for any other entity type; the entity goes to
			// the base constructor, which the key's properties rely on for EntityOwner.
			return new ConfezioneArticoloMGKey((ConfezioneArticoloMG)currentEntity);
		}

		[DataContract(IsReference = true)]
		public class ConfezioneArticoloMGKey : BaseKey
		{
		    public ConfezioneArticoloMGKey()
		        : base()
		    {}
		    
		    public ConfezioneArticoloMGKey(ConfezioneArticoloMG currentEntity)
		        : base(currentEntity)
		    {}
		    
		    
					private string _codArtMg66;
			
			
			[DataMember]
			public string CodArtMg66
			{
			    get 
			    {
			        // With an owner the key is a live view of the entity and follows it, including
			        // values the entity reads from its Parent; without one it returns what was
			        // last stored here, for example by deserialization.
			        if (base.EntityOwner != null)
			        {
						return ((ConfezioneArticoloMG)base.EntityOwner).CodArtMg66;
			        }
			        else
			            return _codArtMg66;
			    }
			    // Stores locally first so the value survives without an owner, then pushes it into
			    // the owner's private setter, which announces the change only when the owner has
			    // no Parent and the value differs.
			    set
			    {
			        // for default and serialization
			        _codArtMg66 = value;
			        // atomatically refresh in current entity
			        if (base.EntityOwner != null)
			        {
						((ConfezioneArticoloMG)base.EntityOwner).CodArtMg66 = value;
			        }
			    }
			}
	
					private string _codConfezMg96;
			
			
			[DataMember]
			public string CodConfezMg96
			{
			    get 
			    {
			        if (base.EntityOwner != null)
			        {
						return ((ConfezioneArticoloMG)base.EntityOwner).CodConfezMg96;
			        }
			        else
			            return _codConfezMg96;
			    }
			    // Pushes into the owner's internal CodConfezMg96 setter, which raises events on a
			    // change but, unlike the three parent-derived parts, does not write back to the
			    // key.
			    set
			    {
			        // for default and serialization
			        _codConfezMg96 = value;
			        // atomatically refresh in current entity
			        if (base.EntityOwner != null)
			        {
						((ConfezioneArticoloMG)base.EntityOwner).CodConfezMg96 = value;
			        }
			    }
			}
	
					private decimal _dittaCg18;
			
			
			[DataMember]
			public decimal DittaCg18
			{
			    get 
			    {
			        if (base.EntityOwner != null)
			        {
						return ((ConfezioneArticoloMG)base.EntityOwner).DittaCg18;
			        }
			        else
			            return _dittaCg18;
			    }
			    // Same store-then-push rule as CodArtMg66; while the owner has a Parent the pushed
			    // value only lands in the owner's fallback field and the getter keeps returning
			    // the parent's Ditta.
			    set
			    {
			        // for default and serialization
			        _dittaCg18 = value;
			        // atomatically refresh in current entity
			        if (base.EntityOwner != null)
			        {
						((ConfezioneArticoloMG)base.EntityOwner).DittaCg18 = value;
			        }
			    }
			}
	
					private string _opzioneMg5e;
			
			
			[DataMember]
			public string OpzioneMg5e
			{
			    get 
			    {
			        if (base.EntityOwner != null)
			        {
						return ((ConfezioneArticoloMG)base.EntityOwner).OpzioneMg5e;
			        }
			        else
			            return _opzioneMg5e;
			    }
			    // Same store-then-push rule; the owner's setter updates CurrentKey again on a real
			    // change, and that repeated write finds equal values and stops without further
			    // events.
			    set
			    {
			        // for default and serialization
			        _opzioneMg5e = value;
			        // atomatically refresh in current entity
			        if (base.EntityOwner != null)
			        {
						((ConfezioneArticoloMG)base.EntityOwner).OpzioneMg5e = value;
			        }
			    }
			}
			}
		#endregion
	}
}
