/*
 * Defines an entity with change-notifying properties that maps to table PD64_SPESEACCESSORIE and
 * can be serialized. Each setter compares the new value with the old one and raises
 * OnPropertyChanging and OnPropertyChanged only when they differ. Identity rests on the three-part
 * key Codicespesa, CodProgPd68 and DittaCg18: Equals, GetHashCode and the nested
 * SpesaAccessoriaPDKey all use these three fields. A child collection of per-language descriptions
 * is created in the constructor and registered with the base class. Setting Descr pushes the new
 * text into that collection through PostSet_Descr, using the current Idprov and
 * IdEntityWithDescriptions. Two static classes list the column names and the property names as
 * constants.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using S = SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.PD_TabelleModulo
{
	/// <summary>
	/// IsReference=true makes the data contract serializer keep object identity, so a reference
	/// cycle can be written and read back; the language set holds a reference back to this entity.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(SpesaAccessoriaPD_Validations))]
	public class SpesaAccessoriaPD : BaseEntity, IEntityWithTypedKey<SpesaAccessoriaPD.SpesaAccessoriaPDKey>
	{
		/// <summary>
		/// Runs once, before the type is first used. It registers the SpesaAccessoriaPD_Validations
		/// metadata with TypeDescriptor, so code that reads attributes through TypeDescriptor also
		/// sees the attributes declared on that class, not only the ones written here.
		/// </summary>
		static SpesaAccessoriaPD()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(SpesaAccessoriaPD), typeof(SpesaAccessoriaPD_Validations)), typeof(SpesaAccessoriaPD));
		}
		
		/// <summary>
		/// The constructor is the only code here that assigns IdEntityWithDescriptions. It writes
		/// the field directly, so no change events fire while the object is still being built.
		/// </summary>
		public SpesaAccessoriaPD()
		{
			// This number reaches the description helper unchanged every time Descr is set, so
			// changing it changes what that helper receives for every instance.
			this._idEntityWithDescriptions = 3204;
			// This goes through the internal setter. Because the field is still null, the removal
			// branch there is skipped, the new set is registered with AddChildrenCollection, and
			// changing/changed events fire for DescrizioniLingua.
			this.DescrizioniLingua = new SolraDex.Alyante.PD_TabelleModulo.DescrizioneLinguaPDSet(this);
		}
		
		#region Private Fields
		
		/// <summary>
		/// Backing fields for the public properties. Only the property setters write them, apart
		/// from _idEntityWithDescriptions (written by the constructor) and _descrizioniLingua
		/// (written by the lazy getter).
		/// </summary>
		private string _cmeacqesCg24;
		
		private string _cmeacqitCg24;
		
		private string _cmevenesCg24;
		
		private string _cmevenitCg24;
		
		private string _codiceivaCg28;
		
		private string _codicespesa;
		
		private string _codProgPd68;
		
		private string _contoantattCg24;
		
		private string _contoantpasCg24;
		
		private string _contoattCg24;
		
		private string _contopasCg24;
		
		/// <summary>
		/// The nullable numeric fields use null to mean no value, which is kept apart from 0; the
		/// non-nullable ones such as _costoprev start at 0 on a new instance.
		/// </summary>
		private System.Nullable<decimal> _costoeff;
		
		private System.Nullable<decimal> _costoordinato;
		
		private decimal _costoprev;
		
		private System.Nullable<decimal> _costoprevcalc;
		
		private string _creacqesCg24;
		
		private string _creacqitCg24;
		
		private string _crevenesCg24;
		
		private string _crevenitCg24;
		
		private string _descr;
		
		private string _descrestesa;
		
		private decimal _dittaCg18;
		
		private string _esclst1Mg82;
		
		private string _esclst2Mg82;
		
		private string _esclst3Mg82;
		
		private string _esclst4Mg82;
		
		/// <summary>
		/// Some flags are stored as byte and others as decimal limited to one digit, so comparing
		/// or copying between the two groups needs a conversion.
		/// </summary>
		private byte _flgContribinteg;
		
		private byte _flgContribprev;
		
		private decimal _flgEsclscpiede;
		
		private decimal _flgFatt;
		
		private decimal _flgForfait;
		
		private decimal _flgIvarid;
		
		private byte _flgRitacc;
		
		private System.Guid _guid;
		
		/// <summary>
		/// Holds the value set in the constructor; it is read by PostSet_Descr and exposed through
		/// a property with a private setter.
		/// </summary>
		private System.Nullable<int> _idEntityWithDescriptions;
		
		private System.Nullable<decimal> _idmediaCg99;
		
		private int _idprov;
		
		private System.Nullable<decimal> _impeff;
		
		private System.Nullable<decimal> _impord;
		
		private decimal _importo;
		
		private System.Nullable<decimal> _importoval;
		
		private System.Nullable<decimal> _impprevcalc;
		
		private decimal _indCalcprezzo;
		
		private decimal _indSpesa;
		
		private decimal _indTipoaliq;
		
		private System.Nullable<decimal> _perccompl;
		
		private System.Nullable<decimal> _percmargine;
		
		private System.Nullable<decimal> _percspesa;
		
		private string _um;
		
		private string _valutaCg08;
		
		/// <summary>
		/// Stays null after deserialization, because the data contract serializer does not run
		/// constructors; the DescrizioniLingua getter then rebuilds it when it is first read.
		/// </summary>
		private SolraDex.Alyante.PD_TabelleModulo.DescrizioneLinguaPDSet _descrizioniLingua;
		
		#endregion
		
		#region Public Properties
		
		/// <summary>
		/// The MaxTextLength limit is only declared here; the setter stores any string, so the
		/// limit is checked only by code that reads the attribute.
		/// </summary>
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string CmeacqesCg24
		{
			get
			{
				return this._cmeacqesCg24;
			}
			set
			{
				// object.Equals compares strings by value. Setting null over null or "ab" over
				// "ab" raises no events, but null to "" counts as a change.
				if ((object.Equals(value, this._cmeacqesCg24) == false))
				{
					this.OnPropertyChanging("CmeacqesCg24");
					this._cmeacqesCg24 = value;
					this.OnPropertyChanged("CmeacqesCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string CmeacqitCg24
		{
			get
			{
				return this._cmeacqitCg24;
			}
			set
			{
				if ((object.Equals(value, this._cmeacqitCg24) == false))
				{
					this.OnPropertyChanging("CmeacqitCg24");
					this._cmeacqitCg24 = value;
					this.OnPropertyChanged("CmeacqitCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string CmevenesCg24
		{
			get
			{
				return this._cmevenesCg24;
			}
			set
			{
				if ((object.Equals(value, this._cmevenesCg24) == false))
				{
					this.OnPropertyChanging("CmevenesCg24");
					this._cmevenesCg24 = value;
					this.OnPropertyChanged("CmevenesCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string CmevenitCg24
		{
			get
			{
				return this._cmevenitCg24;
			}
			set
			{
				if ((object.Equals(value, this._cmevenitCg24) == false))
				{
					this.OnPropertyChanging("CmevenitCg24");
					this._cmevenitCg24 = value;
					this.OnPropertyChanged("CmevenitCg24");
				}
			}
		}
		
		/// <summary>
		/// Mandatory and MaxTextLength(4) are declared for validation only; the setter still
		/// accepts null and strings of any length.
		/// </summary>
		[MandatoryAttribute]
		[MaxTextLengthAttribute(4)]
		[DataMemberAttribute()]
		public string CodiceivaCg28
		{
			get
			{
				return this._codiceivaCg28;
			}
			set
			{
				if ((object.Equals(value, this._codiceivaCg28) == false))
				{
					this.OnPropertyChanging("CodiceivaCg28");
					this._codiceivaCg28 = value;
					this.OnPropertyChanged("CodiceivaCg28");
				}
			}
		}
		
		/// <summary>
		/// Codicespesa is part of the key, Equals and GetHashCode. Changing it on an entity already
		/// stored in a hash-based collection moves it to a different hash bucket, so the collection
		/// can no longer find it.
		/// </summary>
		[MandatoryAttribute]
		[MaxTextLengthAttribute(25)]
		[DataMemberAttribute()]
		public string Codicespesa
		{
			get
			{
				return this._codicespesa;
			}
			set
			{
				if ((object.Equals(value, this._codicespesa) == false))
				{
					this.OnPropertyChanging("Codicespesa");
					this._codicespesa = value;
					this.OnPropertyChanged("Codicespesa");
				}
			}
		}
		
		/// <summary>
		/// CodProgPd68 is the second key field, with the same effect on equality and hashing as
		/// Codicespesa.
		/// </summary>
		[MandatoryAttribute]
		[MaxTextLengthAttribute(25)]
		[DataMemberAttribute()]
		public string CodProgPd68
		{
			get
			{
				return this._codProgPd68;
			}
			set
			{
				if ((object.Equals(value, this._codProgPd68) == false))
				{
					this.OnPropertyChanging("CodProgPd68");
					this._codProgPd68 = value;
					this.OnPropertyChanged("CodProgPd68");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string ContoantattCg24
		{
			get
			{
				return this._contoantattCg24;
			}
			set
			{
				if ((object.Equals(value, this._contoantattCg24) == false))
				{
					this.OnPropertyChanging("ContoantattCg24");
					this._contoantattCg24 = value;
					this.OnPropertyChanged("ContoantattCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string ContoantpasCg24
		{
			get
			{
				return this._contoantpasCg24;
			}
			set
			{
				if ((object.Equals(value, this._contoantpasCg24) == false))
				{
					this.OnPropertyChanging("ContoantpasCg24");
					this._contoantpasCg24 = value;
					this.OnPropertyChanged("ContoantpasCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string ContoattCg24
		{
			get
			{
				return this._contoattCg24;
			}
			set
			{
				if ((object.Equals(value, this._contoattCg24) == false))
				{
					this.OnPropertyChanging("ContoattCg24");
					this._contoattCg24 = value;
					this.OnPropertyChanged("ContoattCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string ContopasCg24
		{
			get
			{
				return this._contopasCg24;
			}
			set
			{
				if ((object.Equals(value, this._contopasCg24) == false))
				{
					this.OnPropertyChanging("ContopasCg24");
					this._contopasCg24 = value;
					this.OnPropertyChanged("ContopasCg24");
				}
			}
		}
		
		/// <summary>
		/// WellFormedNumber(17, 6) is a declared constraint read by validation; the setter itself
		/// stores any decimal or null.
		/// </summary>
		[WellFormedNumberAttribute(17, 6)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Costoeff
		{
			get
			{
				return this._costoeff;
			}
			set
			{
				if ((object.Equals(value, this._costoeff) == false))
				{
					this.OnPropertyChanging("Costoeff");
					this._costoeff = value;
					this.OnPropertyChanged("Costoeff");
				}
			}
		}
		
		[WellFormedNumberAttribute(17, 6)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Costoordinato
		{
			get
			{
				return this._costoordinato;
			}
			set
			{
				if ((object.Equals(value, this._costoordinato) == false))
				{
					this.OnPropertyChanging("Costoordinato");
					this._costoordinato = value;
					this.OnPropertyChanged("Costoordinato");
				}
			}
		}
		
		/// <summary>
		/// Unlike the nearby nullable cost fields, this value can never be null; a newly built
		/// entity holds 0 until a value is assigned.
		/// </summary>
		[MandatoryAttribute]
		[WellFormedNumberAttribute(17, 6)]
		[DataMemberAttribute()]
		public decimal Costoprev
		{
			get
			{
				return this._costoprev;
			}
			set
			{
				// Decimal equality ignores trailing zeros. Replacing 1.0 with 1.00 therefore
				// raises no events and keeps the stored value 1.0 with its original scale.
				if ((object.Equals(value, this._costoprev) == false))
				{
					this.OnPropertyChanging("Costoprev");
					this._costoprev = value;
					this.OnPropertyChanged("Costoprev");
				}
			}
		}
		
		[WellFormedNumberAttribute(17, 6)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Costoprevcalc
		{
			get
			{
				return this._costoprevcalc;
			}
			set
			{
				if ((object.Equals(value, this._costoprevcalc) == false))
				{
					this.OnPropertyChanging("Costoprevcalc");
					this._costoprevcalc = value;
					this.OnPropertyChanged("Costoprevcalc");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string CreacqesCg24
		{
			get
			{
				return this._creacqesCg24;
			}
			set
			{
				if ((object.Equals(value, this._creacqesCg24) == false))
				{
					this.OnPropertyChanging("CreacqesCg24");
					this._creacqesCg24 = value;
					this.OnPropertyChanged("CreacqesCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string CreacqitCg24
		{
			get
			{
				return this._creacqitCg24;
			}
			set
			{
				if ((object.Equals(value, this._creacqitCg24) == false))
				{
					this.OnPropertyChanging("CreacqitCg24");
					this._creacqitCg24 = value;
					this.OnPropertyChanged("CreacqitCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string CrevenesCg24
		{
			get
			{
				return this._crevenesCg24;
			}
			set
			{
				if ((object.Equals(value, this._crevenesCg24) == false))
				{
					this.OnPropertyChanging("CrevenesCg24");
					this._crevenesCg24 = value;
					this.OnPropertyChanged("CrevenesCg24");
				}
			}
		}
		
		[MaxTextLengthAttribute(10)]
		[DataMemberAttribute()]
		public string CrevenitCg24
		{
			get
			{
				return this._crevenitCg24;
			}
			set
			{
				if ((object.Equals(value, this._crevenitCg24) == false))
				{
					this.OnPropertyChanging("CrevenitCg24");
					this._crevenitCg24 = value;
					this.OnPropertyChanged("CrevenitCg24");
				}
			}
		}
		/// <summary>
		/// This setter differs from the others: after storing the new text it calls PostSet_Descr,
		/// and only then raises OnPropertyChanged.
		/// </summary>
		[MaxTextLengthAttribute(72)]
		[DataMemberAttribute()]
		public string Descr
		{
			get
			{
				return this._descr;
			}
			set
			{
				if ((object.Equals(value, this._descr) == false))
				{
					this.OnPropertyChanging("Descr");
					this._descr = value;
				// Called before OnPropertyChanged, so handlers listening for the Descr change
				// already see the language set updated. It uses whatever Idprov holds at this
				// moment, so set Idprov before Descr if both change.
				PostSet_Descr(value);
					this.OnPropertyChanged("Descr");
				}
			}
		}
		
		[MaxTextLengthAttribute(4000)]
		[DataMemberAttribute()]
		public string Descrestesa
		{
			get
			{
				return this._descrestesa;
			}
			set
			{
				if ((object.Equals(value, this._descrestesa) == false))
				{
					this.OnPropertyChanging("Descrestesa");
					this._descrestesa = value;
					this.OnPropertyChanged("Descrestesa");
				}
			}
		}
		
		/// <summary>
		/// DittaCg18 is the third key field. As a decimal it takes part in equality by value, so 5
		/// and 5.0 count as the same key.
		/// </summary>
		[MandatoryAttribute]
		[WellFormedNumberAttribute(5, 0)]
		[DataMemberAttribute()]
		public decimal DittaCg18
		{
			get
			{
				return this._dittaCg18;
			}
			set
			{
				if ((object.Equals(value, this._dittaCg18) == false))
				{
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}
		
		[MaxTextLengthAttribute(2)]
		[DataMemberAttribute()]
		public string Esclst1Mg82
		{
			get
			{
				return this._esclst1Mg82;
			}
			set
			{
				if ((object.Equals(value, this._esclst1Mg82) == false))
				{
					this.OnPropertyChanging("Esclst1Mg82");
					this._esclst1Mg82 = value;
					this.OnPropertyChanged("Esclst1Mg82");
				}
			}
		}
		
		[MaxTextLengthAttribute(2)]
		[DataMemberAttribute()]
		public string Esclst2Mg82
		{
			get
			{
				return this._esclst2Mg82;
			}
			set
			{
				if ((object.Equals(value, this._esclst2Mg82) == false))
				{
					this.OnPropertyChanging("Esclst2Mg82");
					this._esclst2Mg82 = value;
					this.OnPropertyChanged("Esclst2Mg82");
				}
			}
		}
		
		[MaxTextLengthAttribute(2)]
		[DataMemberAttribute()]
		public string Esclst3Mg82
		{
			get
			{
				return this._esclst3Mg82;
			}
			set
			{
				if ((object.Equals(value, this._esclst3Mg82) == false))
				{
					this.OnPropertyChanging("Esclst3Mg82");
					this._esclst3Mg82 = value;
					this.OnPropertyChanged("Esclst3Mg82");
				}
			}
		}
		
		[MaxTextLengthAttribute(2)]
		[DataMemberAttribute()]
		public string Esclst4Mg82
		{
			get
			{
				return this._esclst4Mg82;
			}
			set
			{
				if ((object.Equals(value, this._esclst4Mg82) == false))
				{
					this.OnPropertyChanging("Esclst4Mg82");
					this._esclst4Mg82 = value;
					this.OnPropertyChanged("Esclst4Mg82");
				}
			}
		}
		
		/// <summary>
		/// Byte flags have no digit limit declared; a new entity starts with 0 in each of them.
		/// </summary>
		[MandatoryAttribute]
		[DataMemberAttribute()]
		public byte FlgContribinteg
		{
			get
			{
				return this._flgContribinteg;
			}
			set
			{
				if ((object.Equals(value, this._flgContribinteg) == false))
				{
					this.OnPropertyChanging("FlgContribinteg");
					this._flgContribinteg = value;
					this.OnPropertyChanged("FlgContribinteg");
				}
			}
		}
		
		[MandatoryAttribute]
		[DataMemberAttribute()]
		public byte FlgContribprev
		{
			get
			{
				return this._flgContribprev;
			}
			set
			{
				if ((object.Equals(value, this._flgContribprev) == false))
				{
					this.OnPropertyChanging("FlgContribprev");
					this._flgContribprev = value;
					this.OnPropertyChanged("FlgContribprev");
				}
			}
		}
		
		/// <summary>
		/// This decimal flag carries WellFormedNumber(1, 0); the setter does not enforce it, so
		/// values such as 12 or 0.5 are stored as given.
		/// </summary>
		[MandatoryAttribute]
		[WellFormedNumberAttribute(1, 0)]
		[DataMemberAttribute()]
		public decimal FlgEsclscpiede
		{
			get
			{
				return this._flgEsclscpiede;
			}
			set
			{
				if ((object.Equals(value, this._flgEsclscpiede) == false))
				{
					this.OnPropertyChanging("FlgEsclscpiede");
					this._flgEsclscpiede = value;
					this.OnPropertyChanged("FlgEsclscpiede");
				}
			}
		}
		
		[MandatoryAttribute]
		[WellFormedNumberAttribute(1, 0)]
		[DataMemberAttribute()]
		public decimal FlgFatt
		{
			get
			{
				return this._flgFatt;
			}
			set
			{
				if ((object.Equals(value, this._flgFatt) == false))
				{
					this.OnPropertyChanging("FlgFatt");
					this._flgFatt = value;
					this.OnPropertyChanged("FlgFatt");
				}
			}
		}
		
		[MandatoryAttribute]
		[WellFormedNumberAttribute(1, 0)]
		[DataMemberAttribute()]
		public decimal FlgForfait
		{
			get
			{
				return this._flgForfait;
			}
			set
			{
				if ((object.Equals(value, this._flgForfait) == false))
				{
					this.OnPropertyChanging("FlgForfait");
					this._flgForfait = value;
					this.OnPropertyChanged("FlgForfait");
				}
			}
		}
		
		[MandatoryAttribute]
		[WellFormedNumberAttribute(1, 0)]
		[DataMemberAttribute()]
		public decimal FlgIvarid
		{
			get
			{
				return this._flgIvarid;
			}
			set
			{
				if ((object.Equals(value, this._flgIvarid) == false))
				{
					this.OnPropertyChanging("FlgIvarid");
					this._flgIvarid = value;
					this.OnPropertyChanged("FlgIvarid");
				}
			}
		}
		
		[MandatoryAttribute]
		[DataMemberAttribute()]
		public byte FlgRitacc
		{
			get
			{
				return this._flgRitacc;
			}
			set
			{
				if ((object.Equals(value, this._flgRitacc) == false))
				{
					this.OnPropertyChanging("FlgRitacc");
					this._flgRitacc = value;
					this.OnPropertyChanged("FlgRitacc");
				}
			}
		}
		
		/// <summary>
		/// Nothing in this class assigns the Guid; callers must set it, and the setter accepts any
		/// value.
		/// </summary>
		[MandatoryAttribute]
		[DataMemberAttribute()]
		public System.Guid Guid
		{
			get
			{
				return this._guid;
			}
			set
			{
				if ((object.Equals(value, this._guid) == false))
				{
					this.OnPropertyChanging("Guid");
					this._guid = value;
					this.OnPropertyChanged("Guid");
				}
			}
		}
		
		/// <summary>
		/// Outside the class this property is read-only. Its private setter is still available to
		/// the data contract serializer, so a deserialized instance takes the serialized value, not
		/// the one set in the constructor.
		/// </summary>
		[DataMemberAttribute()]
		public System.Nullable<int> IdEntityWithDescriptions
		{
			get
			{
				return this._idEntityWithDescriptions;
			}
			private set
			{
				if ((object.Equals(value, this._idEntityWithDescriptions) == false))
				{
					this.OnPropertyChanging("IdEntityWithDescriptions");
					this._idEntityWithDescriptions = value;
					this.OnPropertyChanged("IdEntityWithDescriptions");
				}
			}
		}
		
		[WellFormedNumberAttribute(12, 0)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> IdmediaCg99
		{
			get
			{
				return this._idmediaCg99;
			}
			set
			{
				if ((object.Equals(value, this._idmediaCg99) == false))
				{
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		
		/// <summary>
		/// Idprov is read by PostSet_Descr at the moment Descr is set. Changing Idprov later does
		/// not update descriptions that were already pushed into the set.
		/// </summary>
		[MandatoryAttribute]
		[WellFormedNumberAttribute(10, 0)]
		[DataMemberAttribute()]
		public int Idprov
		{
			get
			{
				return this._idprov;
			}
			set
			{
				if ((object.Equals(value, this._idprov) == false))
				{
					this.OnPropertyChanging("Idprov");
					this._idprov = value;
					this.OnPropertyChanged("Idprov");
				}
			}
		}
		
		[WellFormedNumberAttribute(17, 6)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Impeff
		{
			get
			{
				return this._impeff;
			}
			set
			{
				if ((object.Equals(value, this._impeff) == false))
				{
					this.OnPropertyChanging("Impeff");
					this._impeff = value;
					this.OnPropertyChanged("Impeff");
				}
			}
		}
		
		[WellFormedNumberAttribute(17, 6)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Impord
		{
			get
			{
				return this._impord;
			}
			set
			{
				if ((object.Equals(value, this._impord) == false))
				{
					this.OnPropertyChanging("Impord");
					this._impord = value;
					this.OnPropertyChanged("Impord");
				}
			}
		}
		
		[MandatoryAttribute]
		[WellFormedNumberAttribute(17, 6)]
		[DataMemberAttribute()]
		public decimal Importo
		{
			get
			{
				return this._importo;
			}
			set
			{
				if ((object.Equals(value, this._importo) == false))
				{
					this.OnPropertyChanging("Importo");
					this._importo = value;
					this.OnPropertyChanged("Importo");
				}
			}
		}
		
		[WellFormedNumberAttribute(14, 3)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Importoval
		{
			get
			{
				return this._importoval;
			}
			set
			{
				if ((object.Equals(value, this._importoval) == false))
				{
					this.OnPropertyChanging("Importoval");
					this._importoval = value;
					this.OnPropertyChanged("Importoval");
				}
			}
		}
		
		[WellFormedNumberAttribute(17, 6)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Impprevcalc
		{
			get
			{
				return this._impprevcalc;
			}
			set
			{
				if ((object.Equals(value, this._impprevcalc) == false))
				{
					this.OnPropertyChanging("Impprevcalc");
					this._impprevcalc = value;
					this.OnPropertyChanged("Impprevcalc");
				}
			}
		}
		
		[MandatoryAttribute]
		[WellFormedNumberAttribute(2, 0)]
		[DataMemberAttribute()]
		public decimal IndCalcprezzo
		{
			get
			{
				return this._indCalcprezzo;
			}
			set
			{
				if ((object.Equals(value, this._indCalcprezzo) == false))
				{
					this.OnPropertyChanging("IndCalcprezzo");
					this._indCalcprezzo = value;
					this.OnPropertyChanged("IndCalcprezzo");
				}
			}
		}
		
		[MandatoryAttribute]
		[WellFormedNumberAttribute(2, 0)]
		[DataMemberAttribute()]
		public decimal IndSpesa
		{
			get
			{
				return this._indSpesa;
			}
			set
			{
				if ((object.Equals(value, this._indSpesa) == false))
				{
					this.OnPropertyChanging("IndSpesa");
					this._indSpesa = value;
					this.OnPropertyChanged("IndSpesa");
				}
			}
		}
		
		[MandatoryAttribute]
		[WellFormedNumberAttribute(2, 0)]
		[DataMemberAttribute()]
		public decimal IndTipoaliq
		{
			get
			{
				return this._indTipoaliq;
			}
			set
			{
				if ((object.Equals(value, this._indTipoaliq) == false))
				{
					this.OnPropertyChanging("IndTipoaliq");
					this._indTipoaliq = value;
					this.OnPropertyChanged("IndTipoaliq");
				}
			}
		}
		
		[WellFormedNumberAttribute(5, 2)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Perccompl
		{
			get
			{
				return this._perccompl;
			}
			set
			{
				if ((object.Equals(value, this._perccompl) == false))
				{
					this.OnPropertyChanging("Perccompl");
					this._perccompl = value;
					this.OnPropertyChanged("Perccompl");
				}
			}
		}
		
		[WellFormedNumberAttribute(5, 2)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Percmargine
		{
			get
			{
				return this._percmargine;
			}
			set
			{
				if ((object.Equals(value, this._percmargine) == false))
				{
					this.OnPropertyChanging("Percmargine");
					this._percmargine = value;
					this.OnPropertyChanged("Percmargine");
				}
			}
		}
		
		[WellFormedNumberAttribute(5, 2)]
		[DataMemberAttribute()]
		public System.Nullable<decimal> Percspesa
		{
			get
			{
				return this._percspesa;
			}
			set
			{
				if ((object.Equals(value, this._percspesa) == false))
				{
					this.OnPropertyChanging("Percspesa");
					this._percspesa = value;
					this.OnPropertyChanged("Percspesa");
				}
			}
		}
		
		[MaxTextLengthAttribute(3)]
		[DataMemberAttribute()]
		public string Um
		{
			get
			{
				return this._um;
			}
			set
			{
				if ((object.Equals(value, this._um) == false))
				{
					this.OnPropertyChanging("Um");
					this._um = value;
					this.OnPropertyChanged("Um");
				}
			}
		}
		
		[MaxTextLengthAttribute(4)]
		[DataMemberAttribute()]
		public string ValutaCg08
		{
			get
			{
				return this._valutaCg08;
			}
			set
			{
				if ((object.Equals(value, this._valutaCg08) == false))
				{
					this.OnPropertyChanging("ValutaCg08");
					this._valutaCg08 = value;
					this.OnPropertyChanged("ValutaCg08");
				}
			}
		}
		
		/// <summary>
		/// Return the current entity key.
		/// </summary>
		public SpesaAccessoriaPDKey CurrentKey
		{
			// Casts the key held by the base class to this entity's key type. A null key gives
			// null; a key of another type makes the cast throw.
			get
			{
				return ((SpesaAccessoriaPDKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		/// <summary>
		/// Holds this entity's per-language descriptions as a child collection registered with the
		/// base class, so the base can track them together with the entity.
		/// </summary>
		[DataMemberAttribute()]
		[InternalMultipleRelationAttribute()]
		public SolraDex.Alyante.PD_TabelleModulo.DescrizioneLinguaPDSet DescrizioniLingua
		{
			get
			{
				// Normally already set by the constructor. The branch matters for deserialized
				// instances, where the set is rebuilt and registered here without raising change
				// events.
				if ((this._descrizioniLingua == null))
				{
					this._descrizioniLingua = new SolraDex.Alyante.PD_TabelleModulo.DescrizioneLinguaPDSet(this);
					this.AddChildrenCollection(this._descrizioniLingua);
				}
				return this._descrizioniLingua;
			}
			// The internal setter unregisters the old set before storing the new one. Without that
			// step the base class would keep tracking a collection the entity no longer owns.
			internal set
			{
				if ((object.Equals(value, this._descrizioniLingua) == false))
				{
					this.OnPropertyChanging("DescrizioniLingua");
					if ((this._descrizioniLingua != null))
					{
						this.RemoveChildrenCollection(this._descrizioniLingua);
					}
					this._descrizioniLingua = value;
					this.AddChildrenCollection(this._descrizioniLingua);
					this.OnPropertyChanged("DescrizioniLingua");
				}
			}
		}
		#endregion

		#region Methods
		
		/// <summary>
		/// Two entities are equal when base.Equals accepts the pair, the three key fields match,
		/// the base check for added items passes, and an optional extension agrees. Non-key fields
		/// such as Descr or Importo are never compared.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (base.Equals(obj) == false)
			{
				return false;
			}
			// The cast assumes base.Equals has already returned false for null or for objects that
			// cannot be cast to SpesaAccessoriaPD.
			SpesaAccessoriaPD _other = ((SpesaAccessoriaPD)(obj));
			if ((object.Equals(this.Codicespesa, _other.Codicespesa) == false))
			{
				return false;
			}
			if ((object.Equals(this.CodProgPd68, _other.CodProgPd68) == false))
			{
				return false;
			}
			if ((object.Equals(this.DittaCg18, _other.DittaCg18) == false))
			{
				return false;
			}
			// Runs only after all three key fields have matched, so it never sees an object with a
			// different key.
			if ((base.CustomEqualityEvaluationForAddedItems(_other) == false))
			{
				return false;
			}
			// If the class also implements ICanExtendEntityEquals for itself, ExtendEquals gets
			// the final say; otherwise the key match is enough.
			SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SpesaAccessoriaPD> _extendedThis = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SpesaAccessoriaPD>;
			if ((_extendedThis == null))
			{
				return true;
			}
			return _extendedThis.ExtendEquals(_other);
		}
		
		/// <summary>
		/// XORs the hashes of the three key fields, using 0 for a null string; the trailing ^ 0
		/// leaves the value unchanged. XOR is symmetric, so swapping the Codicespesa and
		/// CodProgPd68 values gives the same hash, and two equal strings cancel out: "A", "A" and
		/// ditta 5 hash like ditta 5 alone. Equals still tells these cases apart.
		/// </summary>
		public override int GetHashCode()
		{
			int _result = (((this.Codicespesa != null) ? this.Codicespesa.GetHashCode() : 0) 
						^ (((this.CodProgPd68 != null) ? this.CodProgPd68.GetHashCode() : 0) 
						^ (this.DittaCg18.GetHashCode() ^ 0)));
			// The extension hash is XORed in only when the extension hook exists, which matches
			// when Equals consults ExtendEquals.
			SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SpesaAccessoriaPD> _extendedThis = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SpesaAccessoriaPD>;
			if ((_extendedThis == null))
			{
				return _result;
			}
			return (_result ^ _extendedThis.ExtendGetHashCode());
		}

		/// <summary>
		/// Casting to object avoids calling this operator again. Two nulls are equal, a null left
		/// side with a non-null right side is not, and any other case goes to Equals, so x == null
		/// depends on base.Equals rejecting null.
		/// </summary>
		public static bool operator==(SpesaAccessoriaPD obj, SpesaAccessoriaPD other)
		{
			return ((object)(obj) == null) ? ((object)other == null) : obj.Equals(other);
		}
		
		/// <summary>
		/// Defined through operator==, so both operators stay consistent.
		/// </summary>
		public static bool operator!=(SpesaAccessoriaPD obj, SpesaAccessoriaPD other)
		{
			return (obj == other) == false;
		}
		
		#region IEntityWithKey Members

		/// <summary>
		/// Creates an unbound key. With no owner, its getters return only values assigned to the
		/// key itself.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new SpesaAccessoriaPDKey();
		}

		/// <summary>
		/// Binds the key to the given entity; passing any other entity type makes the cast throw.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new SpesaAccessoriaPDKey(((SpesaAccessoriaPD)(currentEntity)));
		}
		
		#endregion
		#endregion

		#region SpesaAccessoriaPDKey Nested Class
		
		/// <summary>
		/// When EntityOwner is non-null, the key reads and writes the owner's key properties;
		/// otherwise it works only on its own three fields.
		/// </summary>
		[DataContract(IsReference=true)]
		public class SpesaAccessoriaPDKey : BaseKey
		{
			public SpesaAccessoriaPDKey()
			{
			}
			
			public SpesaAccessoriaPDKey(SpesaAccessoriaPD currentEntity)
			:
					base(currentEntity)
			{
			}
			
			#region Private Fields
			
			private string _codicespesa;
			
			private string _codProgPd68;
			
			private decimal _dittaCg18;
			#endregion
			
			#region Public Properties
			
			[DataMemberAttribute()]
			public string Codicespesa
			{
				get
				{
					// Reads the owner's current value, so a bound key follows later changes made
					// directly on the entity, and its own field is ignored.
					if ((this.EntityOwner != null))
					{
						return ((SpesaAccessoriaPD)(this.EntityOwner)).Codicespesa;
					}
					return this._codicespesa;
				}
				set
				{
					// Writes its own field and then the owner, whose setter raises the usual
					// change events. A value set directly on the entity never reaches this field:
					// if the owner sets Codicespesa to "X" and the key is later unbound, the key
					// returns its older stored value.
					this._codicespesa = value;
					if ((this.EntityOwner != null))
					{
						((SpesaAccessoriaPD)(this.EntityOwner)).Codicespesa = value;
					}
				}
			}
			
			[DataMemberAttribute()]
			public string CodProgPd68
			{
				get
				{
					if ((this.EntityOwner != null))
					{
						return ((SpesaAccessoriaPD)(this.EntityOwner)).CodProgPd68;
					}
					return this._codProgPd68;
				}
				set
				{
					// Same read-through and write-through rule as Codicespesa, applied to the
					// second key field.
					this._codProgPd68 = value;
					if ((this.EntityOwner != null))
					{
						((SpesaAccessoriaPD)(this.EntityOwner)).CodProgPd68 = value;
					}
				}
			}
			
			[DataMemberAttribute()]
			public decimal DittaCg18
			{
				get
				{
					if ((this.EntityOwner != null))
					{
						return ((SpesaAccessoriaPD)(this.EntityOwner)).DittaCg18;
					}
					return this._dittaCg18;
				}
				set
				{
					// Same rule again for DittaCg18. While the key is bound, the stored decimal is
					// used only after the owner is gone.
					this._dittaCg18 = value;
					if ((this.EntityOwner != null))
					{
						((SpesaAccessoriaPD)(this.EntityOwner)).DittaCg18 = value;
					}
				}
			}
			#endregion
		}
		#endregion

		#region SpesaAccessoriaPD DatabaseInformations Nested Class
		
		/// <summary>
		/// Maps property names to column names in PD64_SPESEACCESSORIE. IdEntityWithDescriptions
		/// and DescrizioniLingua have no entry here, so neither has a column of its own in this
		/// table.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = @"PD64_SPESEACCESSORIE";

			public const string CmeacqesCg24 = @"PD64_CMEACQES_CG24";

			public const string CmeacqitCg24 = @"PD64_CMEACQIT_CG24";

			public const string CmevenesCg24 = @"PD64_CMEVENES_CG24";

			public const string CmevenitCg24 = @"PD64_CMEVENIT_CG24";

			public const string CodiceivaCg28 = @"PD64_CODICEIVA_CG28";

			public const string Codicespesa = @"PD64_CODICESPESA";

			public const string CodProgPd68 = @"PD64_CODPROG_PD68";

			public const string ContoantattCg24 = @"PD64_CONTOANTATT_CG24";

			public const string ContoantpasCg24 = @"PD64_CONTOANTPAS_CG24";

			public const string ContoattCg24 = @"PD64_CONTOATT_CG24";

			public const string ContopasCg24 = @"PD64_CONTOPAS_CG24";

			public const string Costoeff = @"PD64_COSTOEFF";

			public const string Costoordinato = @"PD64_COSTOORDINATO";

			public const string Costoprev = @"PD64_COSTOPREV";

			public const string Costoprevcalc = @"PD64_COSTOPREVCALC";

			public const string CreacqesCg24 = @"PD64_CREACQES_CG24";

			public const string CreacqitCg24 = @"PD64_CREACQIT_CG24";

			public const string CrevenesCg24 = @"PD64_CREVENES_CG24";

			public const string CrevenitCg24 = @"PD64_CREVENIT_CG24";

			public const string Descr = @"PD64_DESCR";

			public const string Descrestesa = @"PD64_DESCRESTESA";

			public const string DittaCg18 = @"PD64_DITTA_CG18";

			public const string Esclst1Mg82 = @"PD64_ESCLST1_MG82";

			public const string Esclst2Mg82 = @"PD64_ESCLST2_MG82";

			public const string Esclst3Mg82 = @"PD64_ESCLST3_MG82";

			public const string Esclst4Mg82 = @"PD64_ESCLST4_MG82";

			public const string FlgContribinteg = @"PD64_FLGCONTRIBINTEG";

			public const string FlgContribprev = @"PD64_FLGCONTRIBPREV";

			public const string FlgEsclscpiede = @"PD64_FLGESCLSCPIEDE";

			public const string FlgFatt = @"PD64_FLGFATT";

			public const string FlgForfait = @"PD64_FLGFORFAIT";

			public const string FlgIvarid = @"PD64_FLGIVARID";

			public const string FlgRitacc = @"PD64_FLGRITACC";

			public const string Guid = @"PD64_GUID";

			public const string IdmediaCg99 = @"PD64_IDMEDIA_CG99";

			public const string Idprov = @"PD64_IDPROV";

			public const string Impeff = @"PD64_IMPEFF";

			public const string Impord = @"PD64_IMPORD";

			public const string Importo = @"PD64_IMPORTO";

			public const string Importoval = @"PD64_IMPORTOVAL";

			public const string Impprevcalc = @"PD64_IMPPREVCALC";

			public const string IndCalcprezzo = @"PD64_INDCALCPREZZO";

			public const string IndSpesa = @"PD64_INDSPESA";

			public const string IndTipoaliq = @"PD64_INDTIPOALIQ";

			public const string Perccompl = @"PD64_PERCCOMPL";

			public const string Percmargine = @"PD64_PERCMARGINE";

			public const string Percspesa = @"PD64_PERCSPESA";

			public const string Um = @"PD64_UM";

			public const string ValutaCg08 = @"PD64_VALUTA_CG08";
		}
		#endregion

		#region SpesaAccessoriaPD Informations Nested Class
		
		/// <summary>
		/// Holds the property names as constants, matching the strings passed to the change events,
		/// plus the entity and entity-set names. Unlike the column map, it includes
		/// IdEntityWithDescriptions and DescrizioniLingua.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = @"SpesaAccessoriaPD";

			public const string EntitySetName = @"SpesaAccessoriaPDSet";


			public const string CmeacqesCg24 = @"CmeacqesCg24";

			public const string CmeacqitCg24 = @"CmeacqitCg24";

			public const string CmevenesCg24 = @"CmevenesCg24";

			public const string CmevenitCg24 = @"CmevenitCg24";

			public const string CodiceivaCg28 = @"CodiceivaCg28";

			public const string Codicespesa = @"Codicespesa";

			public const string CodProgPd68 = @"CodProgPd68";

			public const string ContoantattCg24 = @"ContoantattCg24";

			public const string ContoantpasCg24 = @"ContoantpasCg24";

			public const string ContoattCg24 = @"ContoattCg24";

			public const string ContopasCg24 = @"ContopasCg24";

			public const string Costoeff = @"Costoeff";

			public const string Costoordinato = @"Costoordinato";

			public const string Costoprev = @"Costoprev";

			public const string Costoprevcalc = @"Costoprevcalc";

			public const string CreacqesCg24 = @"CreacqesCg24";

			public const string CreacqitCg24 = @"CreacqitCg24";

			public const string CrevenesCg24 = @"CrevenesCg24";

			public const string CrevenitCg24 = @"CrevenitCg24";

			public const string Descr = @"Descr";

			public const string Descrestesa = @"Descrestesa";

			public const string DittaCg18 = @"DittaCg18";

			public const string Esclst1Mg82 = @"Esclst1Mg82";

			public const string Esclst2Mg82 = @"Esclst2Mg82";

			public const string Esclst3Mg82 = @"Esclst3Mg82";

			public const string Esclst4Mg82 = @"Esclst4Mg82";

			public const string FlgContribinteg = @"FlgContribinteg";

			public const string FlgContribprev = @"FlgContribprev";

			public const string FlgEsclscpiede = @"FlgEsclscpiede";

			public const string FlgFatt = @"FlgFatt";

			public const string FlgForfait = @"FlgForfait";

			public const string FlgIvarid = @"FlgIvarid";

			public const string FlgRitacc = @"FlgRitacc";

			public const string Guid = @"Guid";

			public const string IdEntityWithDescriptions = @"IdEntityWithDescriptions";

			public const string IdmediaCg99 = @"IdmediaCg99";

			public const string Idprov = @"Idprov";

			public const string Impeff = @"Impeff";

			public const string Impord = @"Impord";

			public const string Importo = @"Importo";

			public const string Importoval = @"Importoval";

			public const string Impprevcalc = @"Impprevcalc";

			public const string IndCalcprezzo = @"IndCalcprezzo";

			public const string IndSpesa = @"IndSpesa";

			public const string IndTipoaliq = @"IndTipoaliq";

			public const string Perccompl = @"Perccompl";

			public const string Percmargine = @"Percmargine";

			public const string Percspesa = @"Percspesa";

			public const string Um = @"Um";

			public const string ValutaCg08 = @"ValutaCg08";

			public const string DescrizioniLingua = @"DescrizioniLingua";
		}
		#endregion

		/// <summary>
		/// Runs only from the Descr setter, and only when the text actually changed.
		/// </summary>
		private void PostSet_Descr(string value)
		{
			// Reads the set through the property getter, so a missing set is created first.
			// Together with the new text, it passes the current Idprov, IdEntityWithDescriptions
			// and true to DescrizioniLinguaPDHelper.InsertOrUpdateDescription.
			DescrizioniLinguaPDHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
		}
	}
}
