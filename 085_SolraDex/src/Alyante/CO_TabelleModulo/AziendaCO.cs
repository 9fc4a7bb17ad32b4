/*
 * Holds one company record mapped to table CG18_ANADITTABASE: change-notifying scalar properties,
 * two owned child collections, two owned single children and references to lookup entities. Each
 * reference setter copies a code from the referenced entity into an internal column property whose
 * setter is private, so the foreign-key value follows the object and becomes null when the
 * reference is cleared. An owned single child that is set to null is remembered, and
 * GetRemovableEntities hands it back. Identity rests on Ditta, which Equals, GetHashCode and the
 * nested key class all use; the key reads and writes Ditta through its owning entity when it is
 * bound to one.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Metadata.Entity;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Interfaces.Services;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Biz.Services;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	/// <summary>
	/// IsReference on the contract preserves object identity during serialization, which matters
	/// because children point back to this entity through ParentEntity. MetadataType takes the
	/// validation attributes from AziendaCO_Validations.
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(AziendaCO_Validations))]
	public class AziendaCO : BaseEntity, IAziendaContract, IEntityWithTypedKey<AziendaCO.AziendaCOKey>
	{
		/// <summary>
		/// Backing fields. Those behind internal properties with private setters are written only
		/// inside this class. Each is written by its matching relation setter, and _codAbiCg12 is
		/// also written by CodiceBanca.
		/// </summary>
		private string _atecocodCg6a;
		private DateTime? _atecodata;
		private int? _backcolor;
		private string _capleg;
		private string _cbicodsia;
		private string _cbipathfile;
		private string _cfstabileorg;
		private string _cittaleg;
		private decimal? _codAbiCg12;
		private decimal? _codCabCg13;
		private decimal? _codiceCg03;
		private string _codiceCg06;
		private string _codiceCg08;
		/// <summary>
		/// A non-nullable int, so with no general registry linked this holds 0 rather than null.
		/// </summary>
		private int _codiceCg16;
		private decimal? _codiceCg17;
		private string _codLegCg01;
		private string _codLinguaMg52;
		private DateTime? _dataappbil;
		private DateTime? _datafinatt;
		private DateTime? _datainiatt;
		private DateTime? _datatermbil;
		private string _descratt;
		/// <summary>
		/// Key value of the entity; AziendaCOKey reads it through the owner.
		/// </summary>
		private decimal _ditta;
		private decimal? _idmediaCg99;
		private int? _idPolyedro;
		private string _indIrleg;
		private string _numidivaest;
		private string _provleg;
		/// <summary>
		/// Child collections; they are created in the constructor and again lazily by their getters
		/// if the field is null.
		/// </summary>
		private AziendaBancaCOSet _bancheAziendaCOli;
		private AziendaCollegataCOSet _aziendaCollegataCO;
		/// <summary>
		/// Owned single children. When one of them is cleared, the previous instance moves to the
		/// matching Removed* property.
		/// </summary>
		private AziendaContabilitaAnaliticaCO _datiContabilitaAnalitica;
		private AziendaDatiGestionaliCO _datiGestionali;
		private AgenziaCO _agenziaCO;
		private AnagraficaGeneraleCO _anagraficaGeneraleCO;
		private AttivitaISTATCO _attivitaISTATCO;
		private CodiceAtecoCO _codAteco;
		private ComuneCO _comuneCO;
		private ConcessioneCO _concessioneCO;
		private LinguaCO _linguaCO;
		private NaturaGiuridicaCO _naturaGiuridicaCO;
		private ValutaCO _valutaCO;

		/// <summary>
		/// Registers AziendaCO_Validations with TypeDescriptor, so that attribute lookups made
		/// through TypeDescriptor on AziendaCO also see the attributes declared on the metadata
		/// class. Running it in the static constructor does this once, before any instance is used.
		/// </summary>
		static AziendaCO()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AziendaCO), typeof(AziendaCO_Validations)),
				typeof(AziendaCO));
		}

		/// <summary>
		/// Assigns both collections through their setters, which registers each one with
		/// AddChildrenCollection. The lazy getters cover instances built without running this
		/// constructor, as DataContractSerializer does.
		/// </summary>
		public AziendaCO()
		{
			this.BancheAziendaCOli = new AziendaBancaCOSet(this);
			this.AziendaCollegataCO = new AziendaCollegataCOSet(this);
		}

		#region Operations

		/// <summary>
		/// Creates a new Child entity <see cref="AziendaCollegataCO"/> for the related collection <see cref="AziendaCollegataCOSet"/> and adds it to the collection.
		/// </summary>
		public Boolean CreateAndAddNewEntityAziendaCollegata()
		{
			// AddNewEntity both creates the entity and puts it in the set, so no separate add
			// follows.
			AziendaCollegataCO newEntity = this.AziendaCollegataCO.AddNewEntity();

			// The linked entity takes this company's Ditta unless DatiGestionali exists and its
			// FlgIvaquater equals 1. In that case DittaCg18 keeps whatever AddNewEntity gave it.
			// Example: with no DatiGestionali and Ditta 7, DittaCg18 becomes 7.
			if (this.DatiGestionali == null)
				newEntity.DittaCg18 = this.Ditta;
			else if (this.DatiGestionali.FlgIvaquater != 1)
				newEntity.DittaCg18 = this.Ditta;

			// The result is always true; no outcome is reported through it.
			return true;
		}

		/// <summary>
		/// Creates a new Related Child entity <see cref="AziendaDatiGestionaliCO"/>.
		/// </summary>
		public Boolean CreateAndAddNewEntityAziendaDatiGestionali()
		{
			// The factory returns an instance already initialized with defaults but not yet
			// attached to this company.
			var newEntity = this.CreateNewEntityAziendaDatiGestionaliCO();
			// Assigning through the setter runs ValidateInternalRelationCondition and makes this
			// company the new child's ParentEntity.
			this.DatiGestionali = newEntity;

			return true;
		}
		#endregion

		#region Private Methods

		/// <summary>
		/// Called by the AnagraficaGeneraleCO setter to default ComuneCO from the registry's
		/// head-office address.
		/// </summary>
		private void PostSet_AnagraficaGeneraleCO(AnagraficaGeneraleCO value)
		{
			// Clearing the registry leaves the municipality as it is.
			if (value == null)
			{
				return;
			}
			// A municipality that is already present, whether as a code or as an object, is never
			// overwritten.
			if (this.CodLegCg01 != null || this.ComuneCO != null)
			{
				return;
			}
			// Both IndirizzoSede and its ComuneCO must exist before anything is copied.
			if (value.IndirizzoSede == null || value.IndirizzoSede.ComuneCO == null)
			{
				return;
			}
			
			// Goes through the ComuneCO setter, so CodLegCg01 is filled in as well.
			this.ComuneCO = value.IndirizzoSede.ComuneCO;
		}
		#endregion

		/// <summary>
		/// Bank code, stored in <see cref="CodAbiCg12"/>.
		/// </summary>
		public decimal? CodiceBanca
		{
			// Reads straight from the hidden ABI column.
			get
			{
				return this.CodAbiCg12;
			}
			set
			{
				// When the value is unchanged, the agency is kept.
				if (this.CodAbiCg12 == value)
				{
					return;
				}
				// resetto l'agenzia se cambio il valore
				if (this.CodAbiCg12 != 0)
				{
					// Clearing the agency runs the AgenziaCO setter, which sets both CodAbiCg12
					// and CodCabCg13 to null. The condition above is also true when the current
					// code is null, because the lifted comparison null != 0 gives true. Only a
					// current code of exactly 0 keeps the agency.
					this.AgenziaCO = null;
				}
				// This must come after the agency is cleared, or the AgenziaCO setter would
				// overwrite the new code with null. Example: with code 3069 and an agency, setting
				// 1030 gives AgenziaCO null, CodCabCg13 null and CodAbiCg12 1030.
				this.CodAbiCg12 = value;
			}
		}

		#region IEntityAzienda Members

		/// <summary>
		/// Explicit implementations expose the owned children through their contract types, without
		/// their setters.
		/// </summary>
		IAziendaContabilitaAnaliticaContract IAziendaContract.DatiContabilitaAnalitica
		{
			get 
			{
				return this.DatiContabilitaAnalitica;
			}
		}

		IAziendaDatiGestionaliContract IAziendaContract.DatiGestionali
		{
			get
			{
				return this.DatiGestionali;
			}
		}

		/// <summary>
		/// Convert.ToInt32 on a decimal rounds to the nearest integer, with ties going to even, and
		/// throws OverflowException outside the Int32 range. Ditta is declared with at most 5
		/// integer digits, so a value such as 12 comes back as 12.
		/// </summary>
		public Int32 Codice
		{
			get
			{
				return Convert.ToInt32(this.Ditta);
			}
		}

		/// <summary>
		/// Reads through AnagraficaGeneraleCO without a null check, so that reference, which is
		/// marked Mandatory, must be set before this is read.
		/// </summary>
		String IAziendaContract.RagioneSociale
		{
			get
			{
				return this.AnagraficaGeneraleCO.RagSoAnag;
			}
		}
		#endregion

		/// <summary>
		/// Falls back to the literal "ITA" when no language is linked. Otherwise it reads CodLingua
		/// from the linked entity rather than from CodLinguaMg52.
		/// </summary>
		public String CodiceLingua
		{
			get
			{
				if (this.LinguaCO == null)
				{
					return "ITA";
				}
				return this.LinguaCO.CodLingua;
			}
		}

		#region Properties

		/// <summary>
		/// Every scalar property follows one pattern: skip when the value is equal, raise
		/// OnPropertyChanging, store the value, then raise OnPropertyChanged. Equal assignments
		/// therefore raise no events.
		/// </summary>
		[DataMember]
		[MaxTextLength(6)]
		internal string AtecocodCg6a
		{
			get { return this._atecocodCg6a; }
			private set
			{
				// Object.Equals compares boxed values by value, and two nulls count as equal, so
				// assigning null over null raises nothing.
				if (Object.Equals(value, this._atecocodCg6a))
					return;
				this.OnPropertyChanging(Informations.AtecocodCg6a);
				this._atecocodCg6a = value;
				this.OnPropertyChanged(Informations.AtecocodCg6a);
			}
		}

		[DataMember]
		public DateTime? Atecodata
		{
			get { return this._atecodata; }
			set
			{
				if (Object.Equals(value, this._atecodata))
					return;
				this.OnPropertyChanging(Informations.Atecodata);
				this._atecodata = value;
				this.OnPropertyChanged(Informations.Atecodata);
			}
		}

		[DataMember]
		[WellFormedNumber(10, 0)]
		public int? Backcolor
		{
			get { return this._backcolor; }
			set
			{
				if (Object.Equals(value, this._backcolor))
					return;
				this.OnPropertyChanging(Informations.Backcolor);
				this._backcolor = value;
				this.OnPropertyChanged(Informations.Backcolor);
			}
		}

		[DataMember]
		[MaxTextLength(8)]
		public string Capleg
		{
			get { return this._capleg; }
			set
			{
				if (Object.Equals(value, this._capleg))
					return;
				this.OnPropertyChanging(Informations.Capleg);
				this._capleg = value;
				this.OnPropertyChanged(Informations.Capleg);
			}
		}

		[DataMember]
		[MaxTextLength(5)]
		public string Cbicodsia
		{
			get { return this._cbicodsia; }
			set
			{
				if (Object.Equals(value, this._cbicodsia))
					return;
				this.OnPropertyChanging(Informations.Cbicodsia);
				this._cbicodsia = value;
				this.OnPropertyChanged(Informations.Cbicodsia);
			}
		}

		[DataMember]
		[MaxTextLength(128)]
		public string Cbipathfile
		{
			get { return this._cbipathfile; }
			set
			{
				if (Object.Equals(value, this._cbipathfile))
					return;
				this.OnPropertyChanging(Informations.Cbipathfile);
				this._cbipathfile = value;
				this.OnPropertyChanged(Informations.Cbipathfile);
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public string Cfstabileorg
		{
			get { return this._cfstabileorg; }
			set
			{
				if (Object.Equals(value, this._cfstabileorg))
					return;
				this.OnPropertyChanging(Informations.Cfstabileorg);
				this._cfstabileorg = value;
				this.OnPropertyChanged(Informations.Cfstabileorg);
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public string Cittaleg
		{
			get { return this._cittaleg; }
			set
			{
				if (Object.Equals(value, this._cittaleg))
					return;
				this.OnPropertyChanging(Informations.Cittaleg);
				this._cittaleg = value;
				this.OnPropertyChanged(Informations.Cittaleg);
			}
		}

		/// <summary>
		/// Bank ABI column. It is written by the AgenziaCO setter and by CodiceBanca, which is the
		/// public way to change it.
		/// </summary>
		[DataMember]
		[WellFormedNumber(5, 0)]
		internal decimal? CodAbiCg12
		{
			get { return this._codAbiCg12; }
			private set
			{
				if (Object.Equals(value, this._codAbiCg12))
					return;
				this.OnPropertyChanging(Informations.CodAbiCg12);
				this._codAbiCg12 = value;
				this.OnPropertyChanged(Informations.CodAbiCg12);
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		internal decimal? CodCabCg13
		{
			get { return this._codCabCg13; }
			private set
			{
				if (Object.Equals(value, this._codCabCg13))
					return;
				this.OnPropertyChanging(Informations.CodCabCg13);
				this._codCabCg13 = value;
				this.OnPropertyChanged(Informations.CodCabCg13);
			}
		}

		[DataMember]
		[WellFormedNumber(4, 0)]
		internal decimal? CodiceCg03
		{
			get { return this._codiceCg03; }
			private set
			{
				if (Object.Equals(value, this._codiceCg03))
					return;
				this.OnPropertyChanging(Informations.CodiceCg03);
				this._codiceCg03 = value;
				this.OnPropertyChanged(Informations.CodiceCg03);
			}
		}

		[DataMember]
		[MaxTextLength(6)]
		internal string CodiceCg06
		{
			get { return this._codiceCg06; }
			private set
			{
				if (Object.Equals(value, this._codiceCg06))
					return;
				this.OnPropertyChanging(Informations.CodiceCg06);
				this._codiceCg06 = value;
				this.OnPropertyChanged(Informations.CodiceCg06);
			}
		}

		[DataMember]
		[MaxTextLength(4)]
		internal string CodiceCg08
		{
			get { return this._codiceCg08; }
			private set
			{
				if (Object.Equals(value, this._codiceCg08))
					return;
				this.OnPropertyChanging(Informations.CodiceCg08);
				this._codiceCg08 = value;
				this.OnPropertyChanged(Informations.CodiceCg08);
			}
		}

		/// <summary>
		/// Mandatory, yet 0 is indistinguishable from a real code here, because the
		/// AnagraficaGeneraleCO setter writes 0 when the registry is cleared.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(10, 0)]
		internal int CodiceCg16
		{
			get { return this._codiceCg16; }
			private set
			{
				if (Object.Equals(value, this._codiceCg16))
					return;
				this.OnPropertyChanging(Informations.CodiceCg16);
				this._codiceCg16 = value;
				this.OnPropertyChanged(Informations.CodiceCg16);
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		internal decimal? CodiceCg17
		{
			get { return this._codiceCg17; }
			private set
			{
				if (Object.Equals(value, this._codiceCg17))
					return;
				this.OnPropertyChanging(Informations.CodiceCg17);
				this._codiceCg17 = value;
				this.OnPropertyChanged(Informations.CodiceCg17);
			}
		}

		[DataMember]
		[MaxTextLength(4)]
		internal string CodLegCg01
		{
			get { return this._codLegCg01; }
			private set
			{
				if (Object.Equals(value, this._codLegCg01))
					return;
				this.OnPropertyChanging(Informations.CodLegCg01);
				this._codLegCg01 = value;
				this.OnPropertyChanged(Informations.CodLegCg01);
			}
		}

		[DataMember]
		[MaxTextLength(4)]
		internal string CodLinguaMg52
		{
			get { return this._codLinguaMg52; }
			private set
			{
				if (Object.Equals(value, this._codLinguaMg52))
					return;
				this.OnPropertyChanging(Informations.CodLinguaMg52);
				this._codLinguaMg52 = value;
				this.OnPropertyChanged(Informations.CodLinguaMg52);
			}
		}

		[DataMember]
		public DateTime? Dataappbil
		{
			get { return this._dataappbil; }
			set
			{
				if (Object.Equals(value, this._dataappbil))
					return;
				this.OnPropertyChanging(Informations.Dataappbil);
				this._dataappbil = value;
				this.OnPropertyChanged(Informations.Dataappbil);
			}
		}

		[DataMember]
		public DateTime? Datafinatt
		{
			get { return this._datafinatt; }
			set
			{
				if (Object.Equals(value, this._datafinatt))
					return;
				this.OnPropertyChanging(Informations.Datafinatt);
				this._datafinatt = value;
				this.OnPropertyChanged(Informations.Datafinatt);
			}
		}

		[DataMember]
		public DateTime? Datainiatt
		{
			get { return this._datainiatt; }
			set
			{
				if (Object.Equals(value, this._datainiatt))
					return;
				this.OnPropertyChanging(Informations.Datainiatt);
				this._datainiatt = value;
				this.OnPropertyChanged(Informations.Datainiatt);
			}
		}

		[DataMember]
		public DateTime? Datatermbil
		{
			get { return this._datatermbil; }
			set
			{
				if (Object.Equals(value, this._datatermbil))
					return;
				this.OnPropertyChanging(Informations.Datatermbil);
				this._datatermbil = value;
				this.OnPropertyChanged(Informations.Datatermbil);
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public string Descratt
		{
			get { return this._descratt; }
			set
			{
				if (Object.Equals(value, this._descratt))
					return;
				this.OnPropertyChanging(Informations.Descratt);
				this._descratt = value;
				this.OnPropertyChanged(Informations.Descratt);
			}
		}

		/// <summary>
		/// Identity of the entity: Equals, GetHashCode and AziendaCOKey all depend on it, so
		/// changing it changes equality and hash.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		public decimal Ditta
		{
			get { return this._ditta; }
			set
			{
				if (Object.Equals(value, this._ditta))
					return;
				this.OnPropertyChanging(Informations.Ditta);
				this._ditta = value;
				this.OnPropertyChanged(Informations.Ditta);
			}
		}

		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99
		{
			get { return this._idmediaCg99; }
			set
			{
				if (Object.Equals(value, this._idmediaCg99))
					return;
				this.OnPropertyChanging(Informations.IdmediaCg99);
				this._idmediaCg99 = value;
				this.OnPropertyChanged(Informations.IdmediaCg99);
			}
		}

		[DataMember]
		[WellFormedNumber(10, 0)]
		public int? IdPolyedro
		{
			get { return this._idPolyedro; }
			set
			{
				if (Object.Equals(value, this._idPolyedro))
					return;
				this.OnPropertyChanging(Informations.IdPolyedro);
				this._idPolyedro = value;
				this.OnPropertyChanged(Informations.IdPolyedro);
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public string IndIrleg
		{
			get { return this._indIrleg; }
			set
			{
				if (Object.Equals(value, this._indIrleg))
					return;
				this.OnPropertyChanging(Informations.IndIrleg);
				this._indIrleg = value;
				this.OnPropertyChanged(Informations.IndIrleg);
			}
		}

		[DataMember]
		[MaxTextLength(25)]
		public string Numidivaest
		{
			get { return this._numidivaest; }
			set
			{
				if (Object.Equals(value, this._numidivaest))
					return;
				this.OnPropertyChanging(Informations.Numidivaest);
				this._numidivaest = value;
				this.OnPropertyChanged(Informations.Numidivaest);
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		public string Provleg
		{
			get { return this._provleg; }
			set
			{
				if (Object.Equals(value, this._provleg))
					return;
				this.OnPropertyChanging(Informations.Provleg);
				this._provleg = value;
				this.OnPropertyChanged(Informations.Provleg);
			}
		}

		/// <summary>
		/// Typed view of the key held by the base class; the cast assumes the base key was created
		/// by CreateKey below.
		/// </summary>
		public AziendaCOKey CurrentKey
		{
			get
			{
				return (AziendaCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		#endregion

		#region Relations

		[DataMember]
		[InternalMultipleRelation]
		public AziendaBancaCOSet BancheAziendaCOli
		{
			get
			{
				// Lazy creation also registers the new set as a children collection, so a set is
				// never handed out untracked.
				if (this._bancheAziendaCOli == null)
				{
					this._bancheAziendaCOli = new AziendaBancaCOSet(this);
					this.AddChildrenCollection(this._bancheAziendaCOli);
				}
				return this._bancheAziendaCOli;
			}
			internal set
			{
				if (Object.Equals(value, this._bancheAziendaCOli))
					return;
				this.OnPropertyChanging(Informations.BancheAziendaCOli);
				// The old collection is unregistered before the new one is registered, so only the
				// current set stays tracked as children.
				if (this._bancheAziendaCOli != null)
				{
					this.RemoveChildrenCollection(this._bancheAziendaCOli);
				}
				this._bancheAziendaCOli = value;
				this.AddChildrenCollection(this._bancheAziendaCOli);
				this.OnPropertyChanged(Informations.BancheAziendaCOli);
			}
		}

		[DataMember]
		[InternalMultipleRelation]
		public AziendaCollegataCOSet AziendaCollegataCO
		{
			get
			{
				if (this._aziendaCollegataCO == null)
				{
					this._aziendaCollegataCO = new AziendaCollegataCOSet(this);
					this.AddChildrenCollection(this._aziendaCollegataCO);
				}
				return this._aziendaCollegataCO;
			}
			set
			{
				if (Object.Equals(value, this._aziendaCollegataCO))
					return;
				this.OnPropertyChanging(Informations.AziendaCollegataCO);
				if (this._aziendaCollegataCO != null)
				{
					this.RemoveChildrenCollection(this._aziendaCollegataCO);
				}
				this._aziendaCollegataCO = value;
				this.AddChildrenCollection(this._aziendaCollegataCO);
				this.OnPropertyChanged(Informations.AziendaCollegataCO);
			}
		}

		/// <summary>
		/// Holds the instance dropped when DatiContabilitaAnalitica was last set to null, so
		/// GetRemovableEntities can return it.
		/// </summary>
		[DataMember]
		internal AziendaContabilitaAnaliticaCO RemovedDatiContabilitaAnalitica { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public AziendaContabilitaAnaliticaCO DatiContabilitaAnalitica
		{
			get { return this._datiContabilitaAnalitica; }
			internal set
			{
				if (Object.Equals(value, this._datiContabilitaAnalitica))
					return;
				// Validation runs before any change event and is given the name of the matching
				// Removed* property.
				this.ValidateInternalRelationCondition<AziendaContabilitaAnaliticaCO>(Informations.DatiContabilitaAnalitica, "RemovedDatiContabilitaAnalitica", value);
				this.OnPropertyChanging(Informations.DatiContabilitaAnalitica);
				// Clearing remembers the old instance. A non-null value instead gets this company
				// as its ParentEntity before it is stored.
				if (value == null)
				{
					this.RemovedDatiContabilitaAnalitica = this._datiContabilitaAnalitica;
				}
				else
				{
					((IEntity)value).ParentEntity = this;
				}
				this._datiContabilitaAnalitica = value;
				this.OnPropertyChanged(Informations.DatiContabilitaAnalitica);
			}
		}

		[DataMember]
		internal AziendaDatiGestionaliCO RemovedDatiGestionali { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public AziendaDatiGestionaliCO DatiGestionali
		{
			get { return this._datiGestionali; }
			set
			{
				if (Object.Equals(value, this._datiGestionali))
					return;
				// Same sequence as DatiContabilitaAnalitica, except that this setter is public;
				// RemovedDatiGestionali receives the cleared instance.
				this.ValidateInternalRelationCondition<AziendaDatiGestionaliCO>(Informations.DatiGestionali, "RemovedDatiGestionali", value);
				this.OnPropertyChanging(Informations.DatiGestionali);
				if (value == null)
				{
					this.RemovedDatiGestionali = this._datiGestionali;
				}
				else
				{
					((IEntity)value).ParentEntity = this;
				}
				this._datiGestionali = value;
				this.OnPropertyChanged(Informations.DatiGestionali);
			}
		}

		/// <summary>
		/// External reference: the field is stored first, then the ABI and CAB columns are copied
		/// from it.
		/// </summary>
		[DataMember]
		[ExternalRelation]
		public AgenziaCO AgenziaCO
		{
			get { return this._agenziaCO; }
			set
			{
				if (Object.Equals(value, this._agenziaCO))
					return;
				this.OnPropertyChanging(Informations.AgenziaCO);
				this._agenziaCO = value;
				if (value != null)
				{
					// The unboxing casts require that CodiceBanca and CodiceAgenziaCO come back as
					// boxed decimals; any other type, including null, throws InvalidCastException.
					this.CodAbiCg12 = (decimal)this.AgenziaCO.GetPropertyValue("CodiceBanca");
					this.CodCabCg13 = (decimal)this.AgenziaCO.GetPropertyValue("CodiceAgenziaCO");
				}
				else
				{
					// Clearing the agency also clears both bank codes. CodiceBanca relies on this
					// and then writes its own value afterwards.
					this.CodAbiCg12 = null;
					this.CodCabCg13 = null;
				}
				this.OnPropertyChanged(Informations.AgenziaCO);
			}
		}

		[DataMember]
		[ExternalRelation]
		[Mandatory]
		public AnagraficaGeneraleCO AnagraficaGeneraleCO
		{
			get { return this._anagraficaGeneraleCO; }
			set
			{
				if (Object.Equals(value, this._anagraficaGeneraleCO))
					return;
				this.OnPropertyChanging(Informations.AnagraficaGeneraleCO);
				this._anagraficaGeneraleCO = value;
				if (value != null)
				{
					// The cast goes through BaseEntity to reach GetPropertyValue, and it requires
					// that Codice be a boxed int.
					this.CodiceCg16 = (int)((BaseEntity)this.AnagraficaGeneraleCO).GetPropertyValue("Codice");
				}
				else
				{
					// Writes 0 because the column property is not nullable.
					this.CodiceCg16 = 0;
				}
				// Runs after CodiceCg16 is updated and before the changed event, so any ComuneCO
				// change it makes raises its own events inside this one.
				this.PostSet_AnagraficaGeneraleCO(value);
				this.OnPropertyChanged(Informations.AnagraficaGeneraleCO);
			}
		}

		[DataMember]
		[ExternalRelation]
		public AttivitaISTATCO AttivitaISTATCO
		{
			get { return this._attivitaISTATCO; }
			set
			{
				if (Object.Equals(value, this._attivitaISTATCO))
					return;
				this.OnPropertyChanging(Informations.AttivitaISTATCO);
				this._attivitaISTATCO = value;
				if (value != null)
				{
					// This setter and those that follow mirror one lookup code each: the code is
					// copied on assignment and becomes null on clearing.
					this.CodiceCg06 = (string)this.AttivitaISTATCO.GetPropertyValue("Codice");
				}
				else
				{
					this.CodiceCg06 = null;
				}
				this.OnPropertyChanged(Informations.AttivitaISTATCO);
			}
		}

		[DataMember]
		[ExternalRelation]
		public CodiceAtecoCO CodAteco
		{
			get { return this._codAteco; }
			set
			{
				if (Object.Equals(value, this._codAteco))
					return;
				this.OnPropertyChanging(Informations.CodAteco);
				this._codAteco = value;
				if (value != null)
				{
					this.AtecocodCg6a = (string)this.CodAteco.GetPropertyValue("Codice");
				}
				else
				{
					this.AtecocodCg6a = null;
				}
				this.OnPropertyChanged(Informations.CodAteco);
			}
		}

		[DataMember]
		[ExternalRelation]
		public ComuneCO ComuneCO
		{
			get { return this._comuneCO; }
			set
			{
				if (Object.Equals(value, this._comuneCO))
					return;
				this.OnPropertyChanging(Informations.ComuneCO);
				this._comuneCO = value;
				if (value != null)
				{
					this.CodLegCg01 = (string)this.ComuneCO.GetPropertyValue("Codice");
				}
				else
				{
					this.CodLegCg01 = null;
				}
				this.OnPropertyChanged(Informations.ComuneCO);
			}
		}

		[DataMember]
		[ExternalRelation]
		public ConcessioneCO ConcessioneCO
		{
			get { return this._concessioneCO; }
			set
			{
				if (Object.Equals(value, this._concessioneCO))
					return;
				this.OnPropertyChanging(Informations.ConcessioneCO);
				this._concessioneCO = value;
				if (value != null)
				{
					this.CodiceCg03 = (decimal)this.ConcessioneCO.GetPropertyValue("Codice");
				}
				else
				{
					this.CodiceCg03 = null;
				}
				this.OnPropertyChanged(Informations.ConcessioneCO);
			}
		}

		[DataMember]
		[ExternalRelation]
		public LinguaCO LinguaCO
		{
			get { return this._linguaCO; }
			set
			{
				if (Object.Equals(value, this._linguaCO))
					return;
				this.OnPropertyChanging(Informations.LinguaCO);
				this._linguaCO = value;
				if (value != null)
				{
					this.CodLinguaMg52 = (string)this.LinguaCO.GetPropertyValue("CodLingua");
				}
				else
				{
					this.CodLinguaMg52 = null;
				}
				this.OnPropertyChanged(Informations.LinguaCO);
			}
		}

		[DataMember]
		[ExternalRelation]
		public NaturaGiuridicaCO NaturaGiuridicaCO
		{
			get { return this._naturaGiuridicaCO; }
			set
			{
				if (Object.Equals(value, this._naturaGiuridicaCO))
					return;
				this.OnPropertyChanging(Informations.NaturaGiuridicaCO);
				this._naturaGiuridicaCO = value;
				if (value != null)
				{
					this.CodiceCg17 = (decimal)this.NaturaGiuridicaCO.GetPropertyValue("Codice");
				}
				else
				{
					this.CodiceCg17 = null;
				}
				this.OnPropertyChanged(Informations.NaturaGiuridicaCO);
			}
		}

		[DataMember]
		[ExternalRelation]
		public ValutaCO ValutaCO
		{
			get { return this._valutaCO; }
			set
			{
				if (Object.Equals(value, this._valutaCO))
					return;
				this.OnPropertyChanging(Informations.ValutaCO);
				this._valutaCO = value;
				if (value != null)
				{
					this.CodiceCg08 = (string)this.ValutaCO.GetPropertyValue("Codice");
				}
				else
				{
					this.CodiceCg08 = null;
				}
				this.OnPropertyChanged(Informations.ValutaCO);
			}
		}
		#endregion

		#region Entity Factories and External Loaders

		/// <summary>
		/// Returns an unattached child with defaults applied. It becomes part of this company only
		/// when it is assigned to the matching property.
		/// </summary>
		public AziendaContabilitaAnaliticaCO CreateNewEntityAziendaContabilitaAnaliticaCO()
		{
			var entity = new AziendaContabilitaAnaliticaCO();
			((IEntity)entity).InitializeWithDefaults();
			return entity;
		}

		public AziendaDatiGestionaliCO CreateNewEntityAziendaDatiGestionaliCO()
		{
			var entity = new AziendaDatiGestionaliCO();
			((IEntity)entity).InitializeWithDefaults();
			return entity;
		}

		/// <summary>
		/// Each SetExternal method passes the relation's property name and a typed key to
		/// LoadExternal; none of them sets the field directly.
		/// </summary>
		public void SetExternal_AgenziaCO_FromKey(AgenziaCO.AgenziaCOKey externalKey)
		{
			this.LoadExternal(Informations.AgenziaCO, externalKey);
		}

		public void SetExternal_AnagraficaGeneraleCO_FromKey(AnagraficaGeneraleCO.AnagraficaGeneraleCOKey externalKey)
		{
			this.LoadExternal(Informations.AnagraficaGeneraleCO, externalKey);
		}

		public void SetExternal_AttivitaISTATCO_FromKey(AttivitaISTATCO.AttivitaISTATCOKey externalKey)
		{
			this.LoadExternal(Informations.AttivitaISTATCO, externalKey);
		}

		public void SetExternal_CodAteco_FromKey(CodiceAtecoCO.CodiceAtecoCOKey externalKey)
		{
			this.LoadExternal(Informations.CodAteco, externalKey);
		}

		public void SetExternal_ComuneCO_FromKey(ComuneCO.ComuneCOKey externalKey)
		{
			this.LoadExternal(Informations.ComuneCO, externalKey);
		}

		public void SetExternal_ConcessioneCO_FromKey(ConcessioneCO.ConcessioneCOKey externalKey)
		{
			this.LoadExternal(Informations.ConcessioneCO, externalKey);
		}

		public void SetExternal_LinguaCO_FromKey(LinguaCO.LinguaCOKey externalKey)
		{
			this.LoadExternal(Informations.LinguaCO, externalKey);
		}

		public void SetExternal_NaturaGiuridicaCO_FromKey(NaturaGiuridicaCO.NaturaGiuridicaCOKey externalKey)
		{
			this.LoadExternal(Informations.NaturaGiuridicaCO, externalKey);
		}

		public void SetExternal_ValutaCO_FromKey(ValutaCO.ValutaCOKey externalKey)
		{
			this.LoadExternal(Informations.ValutaCO, externalKey);
		}

		/// <summary>
		/// Yields both remembered removed children, including null when nothing was cleared.
		/// </summary>
		protected override IEnumerable<IEntity> GetRemovableEntities()
		{
			yield return this.RemovedDatiContabilitaAnalitica;
			yield return this.RemovedDatiGestionali;
		}
		#endregion

		#region Equality and Keys

		/// <summary>
		/// Checks run in a fixed order: base equality, then Ditta, then the added-item rule, then
		/// an optional extension.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
				return false;

			// The cast runs only after base.Equals has accepted obj.
			AziendaCO other = (AziendaCO)obj;
			// Decimal equality ignores scale, so Ditta 5 and 5.0 count as equal, and their hash
			// codes also match.
			if (!Object.Equals(this.Ditta, other.Ditta))
				return false;
			// Gives the base class a say over entities that have been added, after the keys
			// already match.
			if (!this.CustomEqualityEvaluationForAddedItems(other))
				return false;

			// A subtype that implements ICanExtendEntityEquals adds its own comparison; otherwise
			// equal keys are enough.
			var extender = this as ICanExtendEntityEquals<AziendaCO>;
			if (extender == null)
				return true;
			return extender.ExtendEquals(other);
		}

		/// <summary>
		/// Built from the same Ditta, XOR-ed with the extension's hash when one exists, so equal
		/// objects hash the same.
		/// </summary>
		public override int GetHashCode()
		{
			int hash = this.Ditta.GetHashCode();
			var extender = this as ICanExtendEntityEquals<AziendaCO>;
			if (extender == null)
				return hash;
			return hash ^ extender.ExtendGetHashCode();
		}

		/// <summary>
		/// Two null references compare equal and null against an instance compares unequal; every
		/// other case goes to Equals.
		/// </summary>
		public static bool operator ==(AziendaCO obj, AziendaCO other)
		{
			if (Object.ReferenceEquals(obj, null))
				return Object.ReferenceEquals(other, null);
			return obj.Equals(other);
		}

		public static bool operator !=(AziendaCO obj, AziendaCO other)
		{
			return !(obj == other);
		}

		/// <summary>
		/// An unbound key whose Ditta lives in its own field.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new AziendaCOKey();
		}

		/// <summary>
		/// A key bound to the entity, so its Ditta reads from and writes to that entity.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AziendaCOKey((AziendaCO)currentEntity);
		}
		#endregion

		/// <summary>
		/// Typed key carrying Ditta, which is the only key component.
		/// </summary>
		[DataContract(IsReference = true)]
		public class AziendaCOKey : BaseKey
		{
			private decimal _ditta;

			public AziendaCOKey()
			{
			}

			public AziendaCOKey(AziendaCO currentEntity)
				: base(currentEntity)
			{
			}

			[DataMember]
			public decimal Ditta
			{
				get
				{
					// When the key is bound, the owner's value wins and _ditta is ignored.
					// Example: owner Ditta 7 with _ditta 3 reads as 7.
					if (this.EntityOwner != null)
						return ((AziendaCO)this.EntityOwner).Ditta;
					return this._ditta;
				}
				set
				{
					// The local field is always updated. A bound key also pushes the value to the
					// owner through its setter, which raises change events.
					this._ditta = value;
					if (this.EntityOwner != null)
						((AziendaCO)this.EntityOwner).Ditta = value;
				}
			}
		}

		/// <summary>
		/// Database column names for each property, all prefixed with the table code CG18.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "CG18_ANADITTABASE";
			public const string AtecocodCg6a = "CG18_ATECOCOD_CG6A";
			public const string Atecodata = "CG18_ATECODATA";
			public const string Backcolor = "CG18_BACKCOLOR";
			public const string Capleg = "CG18_CAPLEG";
			public const string Cbicodsia = "CG18_CBICODSIA";
			public const string Cbipathfile = "CG18_CBIPATHFILE";
			public const string Cfstabileorg = "CG18_CFSTABILEORG";
			public const string Cittaleg = "CG18_CITTALEG";
			public const string CodAbiCg12 = "CG18_CODABI_CG12";
			public const string CodCabCg13 = "CG18_CODCAB_CG13";
			public const string CodiceCg03 = "CG18_CODICE_CG03";
			public const string CodiceCg06 = "CG18_CODICE_CG06";
			public const string CodiceCg08 = "CG18_CODICE_CG08";
			public const string CodiceCg16 = "CG18_CODICE_CG16";
			public const string CodiceCg17 = "CG18_CODICE_CG17";
			public const string CodLegCg01 = "CG18_CODLEG_CG01";
			public const string CodLinguaMg52 = "CG18_CODLINGUA_MG52";
			public const string Dataappbil = "CG18_DATAAPPBIL";
			public const string Datafinatt = "CG18_DATAFINATT";
			public const string Datainiatt = "CG18_DATAINIATT";
			public const string Datatermbil = "CG18_DATATERMBIL";
			public const string Descratt = "CG18_DESCRATT";
			public const string Ditta = "CG18_DITTA";
			public const string IdmediaCg99 = "CG18_IDMEDIA_CG99";
			public const string IdPolyedro = "CG18_IDPOLYEDRO";
			public const string IndIrleg = "CG18_INDIRLEG";
			public const string Numidivaest = "CG18_NUMIDIVAEST";
			public const string Provleg = "CG18_PROVLEG";
		}

		/// <summary>
		/// Property and relation names passed to the change events, to LoadExternal and to the
		/// relation validation; they must match the property names exactly.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "AziendaCO";
			public const string EntitySetName = "AziendaCOSet";
			public const string AtecocodCg6a = "AtecocodCg6a";
			public const string Atecodata = "Atecodata";
			public const string Backcolor = "Backcolor";
			public const string Capleg = "Capleg";
			public const string Cbicodsia = "Cbicodsia";
			public const string Cbipathfile = "Cbipathfile";
			public const string Cfstabileorg = "Cfstabileorg";
			public const string Cittaleg = "Cittaleg";
			public const string CodAbiCg12 = "CodAbiCg12";
			public const string CodCabCg13 = "CodCabCg13";
			public const string CodiceCg03 = "CodiceCg03";
			public const string CodiceCg06 = "CodiceCg06";
			public const string CodiceCg08 = "CodiceCg08";
			public const string CodiceCg16 = "CodiceCg16";
			public const string CodiceCg17 = "CodiceCg17";
			public const string CodLegCg01 = "CodLegCg01";
			public const string CodLinguaMg52 = "CodLinguaMg52";
			public const string Dataappbil = "Dataappbil";
			public const string Datafinatt = "Datafinatt";
			public const string Datainiatt = "Datainiatt";
			public const string Datatermbil = "Datatermbil";
			public const string Descratt = "Descratt";
			public const string Ditta = "Ditta";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IdPolyedro = "IdPolyedro";
			public const string IndIrleg = "IndIrleg";
			public const string Numidivaest = "Numidivaest";
			public const string Provleg = "Provleg";
			public const string BancheAziendaCOli = "BancheAziendaCOli";
			public const string AziendaCollegataCO = "AziendaCollegataCO";
			public const string DatiContabilitaAnalitica = "DatiContabilitaAnalitica";
			public const string DatiGestionali = "DatiGestionali";
			public const string AgenziaCO = "AgenziaCO";
			public const string AnagraficaGeneraleCO = "AnagraficaGeneraleCO";
			public const string AttivitaISTATCO = "AttivitaISTATCO";
			public const string CodAteco = "CodAteco";
			public const string ComuneCO = "ComuneCO";
			public const string ConcessioneCO = "ConcessioneCO";
			public const string LinguaCO = "LinguaCO";
			public const string NaturaGiuridicaCO = "NaturaGiuridicaCO";
			public const string ValutaCO = "ValutaCO";

			public static class DeserializationLeveles
			{
				public const string DL_UtenteFW_AziendaCO = "[DatiGestionali{GruppoPdcCG}]";
			}
		}
	}
}
