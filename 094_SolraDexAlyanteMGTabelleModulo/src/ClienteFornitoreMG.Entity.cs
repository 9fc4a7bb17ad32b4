namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using System.Linq;
	using SolraDex.Alyante.CO_Extendibility;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Alyante.CG_TabelleModulo;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;

	/// <summary>
	/// A customer (TipoCf 0) or supplier (TipoCf 1) of a company, stored in CG44_CLIFOR under company, type
	/// and code, with its warehouse classification, accompanying data, bank accounts and PA offices as
	/// child records and its general registry (CG16) as external relation.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ClienteFornitoreMG_Validations))]
	public class ClienteFornitoreMG : BaseEntity, IEntityWithTypedKey<ClienteFornitoreMG.ClienteFornitoreMGKey>, SolraDex.AlyCE.Shared.Contracts.DomainModel.IClienteFornitoreContract, IWithStatoAttuale, IWithPubblicazioneAttuale, IWithExtensionRoot
	{
		static ClienteFornitoreMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ClienteFornitoreMG), typeof(ClienteFornitoreMG_Validations)), typeof(ClienteFornitoreMG));
		}

		public ClienteFornitoreMG()
		{
			// A new customer or supplier gets its own guid, which its status and publication share.
			_guid = System.Guid.NewGuid();
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal DittaCg18
		{
			get { return _dittaCg18; }
			set
			{
				if(!object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public System.Decimal TipoCf
		{
			get { return _tipoCf; }
			set
			{
				if(!object.Equals(value, _tipoCf))
				{
					OnPropertyChanging("TipoCf");
					_tipoCf = value;
					OnPropertyChanged("TipoCf");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(8, 0)]
		public System.Decimal CliFor
		{
			get { return _cliFor; }
			set
			{
				if(!object.Equals(value, _cliFor))
				{
					OnPropertyChanging("CliFor");
					_cliFor = value;
					OnPropertyChanged("CliFor");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 CodiceCg16
		{
			get { return _codiceCg16; }
			set
			{
				if(!object.Equals(value, _codiceCg16))
				{
					OnPropertyChanging("CodiceCg16");
					_codiceCg16 = value;
					OnPropertyChanged("CodiceCg16");
				}
			}
		}

		[DataMember]
		public System.Guid Guid
		{
			get { return _guid; }
			set
			{
				if(!object.Equals(value, _guid))
				{
					OnPropertyChanging("Guid");
					_guid = value;
					OnPropertyChanged("Guid");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Int32> IdCliFor
		{
			get { return _idCliFor; }
			set
			{
				if(!object.Equals(value, _idCliFor))
				{
					OnPropertyChanging("IdCliFor");
					_idCliFor = value;
					OnPropertyChanged("IdCliFor");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public System.Decimal FlgAttivo
		{
			get { return _flgAttivo; }
			set
			{
				if(!object.Equals(value, _flgAttivo))
				{
					OnPropertyChanging("FlgAttivo");
					_flgAttivo = value;
					OnPropertyChanged("FlgAttivo");
				}
			}
		}

		[DataMember]
		public System.String Contratto
		{
			get { return _contratto; }
			set
			{
				if(!object.Equals(value, _contratto))
				{
					OnPropertyChanging("Contratto");
					_contratto = value;
					OnPropertyChanged("Contratto");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Datavaliva
		{
			get { return _datavaliva; }
			set
			{
				if(!object.Equals(value, _datavaliva))
				{
					OnPropertyChanging("Datavaliva");
					_datavaliva = value;
					OnPropertyChanged("Datavaliva");
				}
			}
		}

		[DataMember]
		public System.Int32 Flgart62
		{
			get { return _flgart62; }
			set
			{
				if(!object.Equals(value, _flgart62))
				{
					OnPropertyChanging("Flgart62");
					_flgart62 = value;
					OnPropertyChanged("Flgart62");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgCointestati
		{
			get { return _flgCointestati; }
			set
			{
				if(!object.Equals(value, _flgCointestati))
				{
					OnPropertyChanging("FlgCointestati");
					_flgCointestati = value;
					OnPropertyChanged("FlgCointestati");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgInterCompany
		{
			get { return _flgInterCompany; }
			set
			{
				if(!object.Equals(value, _flgInterCompany))
				{
					OnPropertyChanging("FlgInterCompany");
					_flgInterCompany = value;
					OnPropertyChanged("FlgInterCompany");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> GGScadFix
		{
			get { return _gGScadFix; }
			set
			{
				if(!object.Equals(value, _gGScadFix))
				{
					OnPropertyChanging("GGScadFix");
					_gGScadFix = value;
					OnPropertyChanged("GGScadFix");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> GruppoCg10
		{
			get { return _gruppoCg10; }
			set
			{
				if(!object.Equals(value, _gruppoCg10))
				{
					OnPropertyChanging("GruppoCg10");
					_gruppoCg10 = value;
					OnPropertyChanged("GruppoCg10");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> IdmediaCg99
		{
			get { return _idmediaCg99; }
			set
			{
				if(!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMember]
		public System.Int32 IndElenchiMov3000
		{
			get { return _indElenchiMov3000; }
			set
			{
				if(!object.Equals(value, _indElenchiMov3000))
				{
					OnPropertyChanging("IndElenchiMov3000");
					_indElenchiMov3000 = value;
					OnPropertyChanged("IndElenchiMov3000");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Lastchange
		{
			get { return _lastchange; }
			set
			{
				if(!object.Equals(value, _lastchange))
				{
					OnPropertyChanging("Lastchange");
					_lastchange = value;
					OnPropertyChanged("Lastchange");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> ProgrEf08
		{
			get { return _progrEf08; }
			set
			{
				if(!object.Equals(value, _progrEf08))
				{
					OnPropertyChanging("ProgrEf08");
					_progrEf08 = value;
					OnPropertyChanged("ProgrEf08");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> TipocfCg40
		{
			get { return _tipocfCg40; }
			set
			{
				if(!object.Equals(value, _tipocfCg40))
				{
					OnPropertyChanging("TipocfCg40");
					_tipocfCg40 = value;
					OnPropertyChanged("TipocfCg40");
				}
			}
		}

		[DataMember]
		public System.String CodcatMga3
		{
			get { return _codcatMga3; }
			set
			{
				if(!object.Equals(value, _codcatMga3))
				{
					OnPropertyChanging("CodcatMga3");
					_codcatMga3 = value;
					OnPropertyChanged("CodcatMga3");
				}
			}
		}

		private System.Decimal _dittaCg18;
		private System.Decimal _tipoCf;
		private System.Decimal _cliFor;
		private System.Int32 _codiceCg16;
		private System.Guid _guid;
		private System.Nullable<System.Int32> _idCliFor;
		private System.Decimal _flgAttivo;
		private System.String _contratto;
		private System.Nullable<System.DateTime> _datavaliva;
		private System.Int32 _flgart62;
		private System.Decimal _flgCointestati;
		private System.Decimal _flgInterCompany;
		private System.Nullable<System.Decimal> _gGScadFix;
		private System.Nullable<System.Decimal> _gruppoCg10;
		private System.Nullable<System.Decimal> _idmediaCg99;
		private System.Int32 _indElenchiMov3000;
		private System.Nullable<System.DateTime> _lastchange;
		private System.Nullable<System.Decimal> _progrEf08;
		private System.Nullable<System.Decimal> _tipocfCg40;
		private System.String _codcatMga3;

		public new ClienteFornitoreMG.ClienteFornitoreMGKey CurrentKey
		{
			get { return (ClienteFornitoreMG.ClienteFornitoreMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Relations
		[DataMember]
		[InternalSingleRelation]
		public CliForClassificazioniMG DatiClassificazione
		{
			get { return _datiClassificazione; }
			set
			{
				if (!object.Equals(value, _datiClassificazione))
				{
					ValidateInternalRelationCondition<CliForClassificazioniMG>("DatiClassificazione", "RemovedDatiClassificazione", value);
					OnPropertyChanging("DatiClassificazione");
					if (value == null)
						RemovedDatiClassificazione = _datiClassificazione;
					else
						value.ParentEntity = this;
					_datiClassificazione = value;
					OnPropertyChanged("DatiClassificazione");
				}
			}
		}
		private CliForClassificazioniMG _datiClassificazione;
		[DataMember]
		internal CliForClassificazioniMG RemovedDatiClassificazione { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public CliForDatiAccompagnamentoMG CliForDatiAccompagnamentoMG
		{
			get { return _cliForDatiAccompagnamentoMG; }
			set
			{
				if (!object.Equals(value, _cliForDatiAccompagnamentoMG))
				{
					ValidateInternalRelationCondition<CliForDatiAccompagnamentoMG>("CliForDatiAccompagnamentoMG", "RemovedCliForDatiAccompagnamentoMG", value);
					OnPropertyChanging("CliForDatiAccompagnamentoMG");
					if (value == null)
						RemovedCliForDatiAccompagnamentoMG = _cliForDatiAccompagnamentoMG;
					else
						value.ParentEntity = this;
					_cliForDatiAccompagnamentoMG = value;
					OnPropertyChanged("CliForDatiAccompagnamentoMG");
				}
			}
		}
		private CliForDatiAccompagnamentoMG _cliForDatiAccompagnamentoMG;
		[DataMember]
		internal CliForDatiAccompagnamentoMG RemovedCliForDatiAccompagnamentoMG { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public CliForDatiFattPAMG CliForDatiFattPAMG
		{
			get { return _cliForDatiFattPAMG; }
			set
			{
				if (!object.Equals(value, _cliForDatiFattPAMG))
				{
					ValidateInternalRelationCondition<CliForDatiFattPAMG>("CliForDatiFattPAMG", "RemovedCliForDatiFattPAMG", value);
					OnPropertyChanging("CliForDatiFattPAMG");
					if (value == null)
						RemovedCliForDatiFattPAMG = _cliForDatiFattPAMG;
					else
						value.ParentEntity = this;
					_cliForDatiFattPAMG = value;
					OnPropertyChanged("CliForDatiFattPAMG");
				}
			}
		}
		private CliForDatiFattPAMG _cliForDatiFattPAMG;
		[DataMember]
		internal CliForDatiFattPAMG RemovedCliForDatiFattPAMG { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public PubblicazioneAttualeCO PubblicazioneAttualeCO
		{
			get { return _pubblicazioneAttualeCO; }
			set
			{
				if (!object.Equals(value, _pubblicazioneAttualeCO))
				{
					ValidateInternalRelationCondition<PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);
					OnPropertyChanging("PubblicazioneAttualeCO");
					if (value == null)
						RemovedPubblicazioneAttualeCO = _pubblicazioneAttualeCO;
					else
						value.ParentEntity = this;
					_pubblicazioneAttualeCO = value;
					if (value != null) Guid = (System.Guid)PubblicazioneAttualeCO.GetPropertyValue("Guid");
					OnPropertyChanged("PubblicazioneAttualeCO");
				}
			}
		}
		private PubblicazioneAttualeCO _pubblicazioneAttualeCO;
		[DataMember]
		internal PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public StatoAttualeCO StatoAttualeCO
		{
			get { return _statoAttualeCO; }
			set
			{
				if (!object.Equals(value, _statoAttualeCO))
				{
					ValidateInternalRelationCondition<StatoAttualeCO>("StatoAttualeCO", "RemovedStatoAttualeCO", value);
					OnPropertyChanging("StatoAttualeCO");
					if (value == null)
						RemovedStatoAttualeCO = _statoAttualeCO;
					else
						value.ParentEntity = this;
					_statoAttualeCO = value;
					// The status record shares the customer's guid.
					if (value != null) Guid = (System.Guid)StatoAttualeCO.GetPropertyValue("Guid");
					OnPropertyChanged("StatoAttualeCO");
				}
			}
		}
		private StatoAttualeCO _statoAttualeCO;
		[DataMember]
		internal StatoAttualeCO RemovedStatoAttualeCO { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public AttributiEstesiValoriCO AttributiEstesi
		{
			get { return _attributiEstesi; }
			set
			{
				if (!object.Equals(value, _attributiEstesi))
				{
					ValidateInternalRelationCondition<AttributiEstesiValoriCO>("AttributiEstesi", "RemovedAttributiEstesi", value);
					OnPropertyChanging("AttributiEstesi");
					if (value == null)
						RemovedAttributiEstesi = _attributiEstesi;
					else
						value.ParentEntity = this;
					_attributiEstesi = value;
					if (value != null) Guid = (System.Guid)AttributiEstesi.GetPropertyValue("Co5lGuid");
					OnPropertyChanged("AttributiEstesi");
				}
			}
		}
		private AttributiEstesiValoriCO _attributiEstesi;
		[DataMember]
		internal AttributiEstesiValoriCO RemovedAttributiEstesi { get; set; }

		[DataMember]
		[InternalMultipleRelation]
		public CliForCIGCUPMGSet CliForCIGCUPMG
		{
			get
			{
				if (_cliForCIGCUPMG == null)
				{
					_cliForCIGCUPMG = new CliForCIGCUPMGSet(this);
					AddChildrenCollection(_cliForCIGCUPMG);
				}
				return _cliForCIGCUPMG;
			}
			set
			{
				if (!object.Equals(value, _cliForCIGCUPMG))
				{
					OnPropertyChanging("CliForCIGCUPMG");
					if (_cliForCIGCUPMG != null)
						RemoveChildrenCollection(_cliForCIGCUPMG);
					_cliForCIGCUPMG = value;
					AddChildrenCollection(_cliForCIGCUPMG);
					OnPropertyChanged("CliForCIGCUPMG");
				}
			}
		}
		private CliForCIGCUPMGSet _cliForCIGCUPMG;

		[DataMember]
		[InternalMultipleRelation]
		public CliForContoCorrenteMGSet CliForContoCorrenteMG
		{
			get
			{
				if (_cliForContoCorrenteMG == null)
				{
					_cliForContoCorrenteMG = new CliForContoCorrenteMGSet(this);
					AddChildrenCollection(_cliForContoCorrenteMG);
				}
				return _cliForContoCorrenteMG;
			}
			set
			{
				if (!object.Equals(value, _cliForContoCorrenteMG))
				{
					OnPropertyChanging("CliForContoCorrenteMG");
					if (_cliForContoCorrenteMG != null)
						RemoveChildrenCollection(_cliForContoCorrenteMG);
					_cliForContoCorrenteMG = value;
					AddChildrenCollection(_cliForContoCorrenteMG);
					OnPropertyChanged("CliForContoCorrenteMG");
				}
			}
		}
		private CliForContoCorrenteMGSet _cliForContoCorrenteMG;

		[DataMember]
		[InternalMultipleRelation]
		public UfficioPAMGSet UfficioPAMG
		{
			get
			{
				if (_ufficioPAMG == null)
				{
					_ufficioPAMG = new UfficioPAMGSet(this);
					AddChildrenCollection(_ufficioPAMG);
				}
				return _ufficioPAMG;
			}
			set
			{
				if (!object.Equals(value, _ufficioPAMG))
				{
					OnPropertyChanging("UfficioPAMG");
					if (_ufficioPAMG != null)
						RemoveChildrenCollection(_ufficioPAMG);
					_ufficioPAMG = value;
					AddChildrenCollection(_ufficioPAMG);
					OnPropertyChanged("UfficioPAMG");
				}
			}
		}
		private UfficioPAMGSet _ufficioPAMG;

		[DataMember]
		[InternalMultipleRelation]
		public CliForCointestatiMGSet CliForCointestatiMG
		{
			get
			{
				if (_cliForCointestatiMG == null)
				{
					_cliForCointestatiMG = new CliForCointestatiMGSet(this);
					AddChildrenCollection(_cliForCointestatiMG);
				}
				return _cliForCointestatiMG;
			}
			set
			{
				if (!object.Equals(value, _cliForCointestatiMG))
				{
					OnPropertyChanging("CliForCointestatiMG");
					if (_cliForCointestatiMG != null)
						RemoveChildrenCollection(_cliForCointestatiMG);
					_cliForCointestatiMG = value;
					AddChildrenCollection(_cliForCointestatiMG);
					OnPropertyChanged("CliForCointestatiMG");
				}
			}
		}
		private CliForCointestatiMGSet _cliForCointestatiMG;

		[DataMember]
		[ExternalRelation()]
		public AnagraficaGeneraleCO Anagrafica
		{
			get { return _anagrafica; }
			set
			{
				if (!object.Equals(value, _anagrafica))
				{
					OnPropertyChanging("Anagrafica");
					_anagrafica = value;
					if (value != null)
					{
						this.CodiceCg16 = (System.Int32)Anagrafica.GetPropertyValue("Codice");
					}
					OnPropertyChanged("Anagrafica");
				}
			}
		}
		private AnagraficaGeneraleCO _anagrafica;

		public void SetExternal_Anagrafica_FromKey(AnagraficaGeneraleCO.AnagraficaGeneraleCOKey externalKey)
		{
			LoadExternal("Anagrafica", externalKey);
		}

		[DataMember]
		[ExternalRelation()]
		public AnagraficaGeneraleCO AnagraficaBlackList
		{
			get { return _anagraficaBlackList; }
			set
			{
				if (!object.Equals(value, _anagraficaBlackList))
				{
					OnPropertyChanging("AnagraficaBlackList");
					_anagraficaBlackList = value;
					OnPropertyChanged("AnagraficaBlackList");
				}
			}
		}
		private AnagraficaGeneraleCO _anagraficaBlackList;

		[DataMember]
		[ExternalRelation()]
		public AnagraficaIntermedioCO Intermedio
		{
			get { return _intermedio; }
			set
			{
				if (!object.Equals(value, _intermedio))
				{
					OnPropertyChanging("Intermedio");
					_intermedio = value;
					OnPropertyChanged("Intermedio");
				}
			}
		}
		private AnagraficaIntermedioCO _intermedio;

		[DataMember]
		[ExternalRelation()]
		public SedeCO SedeCO
		{
			get { return _sedeCO; }
			set
			{
				if (!object.Equals(value, _sedeCO))
				{
					OnPropertyChanging("SedeCO");
					_sedeCO = value;
					OnPropertyChanged("SedeCO");
				}
			}
		}
		private SedeCO _sedeCO;

		[DataMember]
		[ExternalRelation()]
		public CodIvaCO CodIvaCO
		{
			get { return _codIvaCO; }
			set
			{
				if (!object.Equals(value, _codIvaCO))
				{
					OnPropertyChanging("CodIvaCO");
					_codIvaCO = value;
					OnPropertyChanged("CodIvaCO");
				}
			}
		}
		private CodIvaCO _codIvaCO;

		[DataMember]
		[ExternalRelation()]
		public CondizionePagamentoCO CondizionePagamentoCO
		{
			get { return _condizionePagamentoCO; }
			set
			{
				if (!object.Equals(value, _condizionePagamentoCO))
				{
					OnPropertyChanging("CondizionePagamentoCO");
					_condizionePagamentoCO = value;
					OnPropertyChanged("CondizionePagamentoCO");
				}
			}
		}
		private CondizionePagamentoCO _condizionePagamentoCO;

		[DataMember]
		[ExternalRelation()]
		public ValutaCO ValutaCO
		{
			get { return _valutaCO; }
			set
			{
				if (!object.Equals(value, _valutaCO))
				{
					OnPropertyChanging("ValutaCO");
					_valutaCO = value;
					OnPropertyChanged("ValutaCO");
				}
			}
		}
		private ValutaCO _valutaCO;

		/// <summary>
		/// The goods account and the returns account of the chart of accounts (CG_TabelleModulo),
		/// mapped to the DTO's ContoMerce and ContoReso.
		/// </summary>
		[DataMember]
		[ExternalRelation()]
		public ContoPdcCG ContoMerce
		{
			get { return _contoMerce; }
			set
			{
				if (!object.Equals(value, _contoMerce))
				{
					OnPropertyChanging("ContoMerce");
					_contoMerce = value;
					OnPropertyChanged("ContoMerce");
				}
			}
		}
		private ContoPdcCG _contoMerce;

		[DataMember]
		[ExternalRelation()]
		public ContoPdcCG ContoReso
		{
			get { return _contoReso; }
			set
			{
				if (!object.Equals(value, _contoReso))
				{
					OnPropertyChanging("ContoReso");
					_contoReso = value;
					OnPropertyChanged("ContoReso");
				}
			}
		}
		private ContoPdcCG _contoReso;

		[DataMember]
		[ExternalRelation()]
		public IndiceContabileCliForMG IndiceContabile
		{
			get { return _indiceContabile; }
			set
			{
				if (!object.Equals(value, _indiceContabile))
				{
					OnPropertyChanging("IndiceContabile");
					_indiceContabile = value;
					OnPropertyChanged("IndiceContabile");
				}
			}
		}
		private IndiceContabileCliForMG _indiceContabile;

		[DataMember]
		[ExternalRelation()]
		public AgenteMG AgenteMG
		{
			get { return _agenteMG; }
			set
			{
				if (!object.Equals(value, _agenteMG))
				{
					OnPropertyChanging("AgenteMG");
					_agenteMG = value;
					OnPropertyChanged("AgenteMG");
				}
			}
		}
		private AgenteMG _agenteMG;


		protected override void InitializeRequiredInternalRelations()
		{
			if (DatiClassificazione == null)
			{
				var entity = new CliForClassificazioniMG();
				entity.InitializeWithDefaults();
				DatiClassificazione = entity;
			}
		}

		protected override IEnumerable<IEntity> GetRemovableEntities()
		{
			if (RemovedDatiClassificazione != null) yield return RemovedDatiClassificazione;
			if (RemovedCliForDatiAccompagnamentoMG != null) yield return RemovedCliForDatiAccompagnamentoMG;
			if (RemovedCliForDatiFattPAMG != null) yield return RemovedCliForDatiFattPAMG;
			if (RemovedPubblicazioneAttualeCO != null) yield return RemovedPubblicazioneAttualeCO;
			if (RemovedStatoAttualeCO != null) yield return RemovedStatoAttualeCO;
			if (RemovedAttributiEstesi != null) yield return RemovedAttributiEstesi;
		}
		#endregion

		#region IClienteFornitoreContract, IWithStatoAttuale & IWithPubblicazioneAttuale Members
		int SolraDex.AlyCE.Shared.Contracts.DomainModel.IClienteFornitoreContract.IDCliFor { get { return IdCliFor ?? 0; } }

		public event EventHandler<StatoAttualeEventArgs> OnStatoAttualePropertyChanged;
		IStatoAttualeInfo IWithStatoAttuale.Stato { get { return this.StatoAttualeCO; } }
		Guid IWithStatoAttuale.Guid { get { return this.Guid; } }

		public event EventHandler<PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;
		string IWithPubblicazioneAttuale.EntityName { get { return "ClienteFornitoreMG"; } }
		IPubblicazioneAttualeContract IWithPubblicazioneAttuale.PubblicazioneAttuale { get { return this.PubblicazioneAttualeCO; } }
		Guid IWithPubblicazioneAttuale.Guid { get { return this.Guid; } }
		/// <summary>
		/// Customers are published as entity 1 and suppliers as entity 2, as their status is kept.
		/// </summary>
		int IWithPubblicazioneAttuale.EntityCode { get { return TipoCf == 0 ? 1 : 2; } }
		object[] IWithPubblicazioneAttuale.AdditionalParams { get { return null; } }
		#endregion

		#region IWithExtensionRoot Members
		public IExtension ExtensionInfo { get { return AttributiEstesi; } }

		/// <summary>
		/// The extended attributes of customers are of type 2, those of suppliers of type 3; each
		/// type's own subtype follows it, as for the registry (1, 2) and the articles (5, 6).
		/// </summary>
		public short IdTipoAttributi { get { return (short)(TipoCf == 0 ? 2 : 3); } }
		public int IdSottoTipoAttributi { get { return IdTipoAttributi + 1; } }

		/// <summary>
		/// True when the free extension of this customer's or supplier's attribute type has properties.
		/// </summary>
		public bool CanCreateExtensionInfo
		{
			get
			{
				var relation = CurrentEntityDescriptor.InternalRelations.First(ir => ir.IsFreeExtension
					&& (!ir.DependentEntityDescriptor.ExtendedAttributesType.HasValue || ir.DependentEntityDescriptor.ExtendedAttributesType.Value == IdTipoAttributi));
				var descriptor = relation.DependentEntityDescriptor;
				return descriptor != null && descriptor.Properties.Count > 0;
			}
		}

		/// <summary>
		/// Creates the extended attributes of this customer or supplier, sharing its guid.
		/// </summary>
		public void CreateExtensionInfo()
		{
			if (!CanCreateExtensionInfo) return;
			var currGuid = Guid;
			var extension = new AttributiEstesiValoriCO();
			extension.InitializeWithDefaults();
			AttributiEstesi = extension;
			Guid = currGuid;
			AttributiEstesi.Co5lGuid = Guid;
			AttributiEstesi.SetExternal_Tipo_FromKey(new AttributiEstesiTipiCO.AttributiEstesiTipiCOKey { Idtipo = IdTipoAttributi });
			AttributiEstesi.SetExternal_SottoTipo_FromKey(new AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey { Idstipo = IdSottoTipoAttributi });
		}

		/// <summary>
		/// The extended attributes of a supplier (type 3), which the web mapping creates for TipoCf 1.
		/// </summary>
		public void CreateFornitoreExtensionInfo()
		{
			CreateExtensionInfo();
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (ClienteFornitoreMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.TipoCf, other.TipoCf)) return false;
			if (!object.Equals(this.CliFor, other.CliFor)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<ClienteFornitoreMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ this.TipoCf.GetHashCode() ^ this.CliFor.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<ClienteFornitoreMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(ClienteFornitoreMG obj, ClienteFornitoreMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(ClienteFornitoreMG obj, ClienteFornitoreMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new ClienteFornitoreMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new ClienteFornitoreMGKey((ClienteFornitoreMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "ClienteFornitoreMG";
			public const string EntitySetName = "ClienteFornitoreMGSet";

			public const string DittaCg18 = "DittaCg18";
			public const string TipoCf = "TipoCf";
			public const string CliFor = "CliFor";
			public const string CodiceCg16 = "CodiceCg16";
			public const string Guid = "Guid";
			public const string IdCliFor = "IdCliFor";
			public const string FlgAttivo = "FlgAttivo";
			public const string Contratto = "Contratto";
			public const string Datavaliva = "Datavaliva";
			public const string Flgart62 = "Flgart62";
			public const string FlgCointestati = "FlgCointestati";
			public const string FlgInterCompany = "FlgInterCompany";
			public const string GGScadFix = "GGScadFix";
			public const string GruppoCg10 = "GruppoCg10";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IndElenchiMov3000 = "IndElenchiMov3000";
			public const string Lastchange = "Lastchange";
			public const string ProgrEf08 = "ProgrEf08";
			public const string TipocfCg40 = "TipocfCg40";
			public const string CodcatMga3 = "CodcatMga3";
			public const string DatiClassificazione = "DatiClassificazione";
			public const string CliForDatiAccompagnamentoMG = "CliForDatiAccompagnamentoMG";
			public const string CliForDatiFattPAMG = "CliForDatiFattPAMG";
			public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
			public const string StatoAttualeCO = "StatoAttualeCO";
			public const string AttributiEstesi = "AttributiEstesi";
			public const string CliForCIGCUPMG = "CliForCIGCUPMG";
			public const string CliForContoCorrenteMG = "CliForContoCorrenteMG";
			public const string UfficioPAMG = "UfficioPAMG";
			public const string CliForCointestatiMG = "CliForCointestatiMG";
			public const string Anagrafica = "Anagrafica";
			public const string AnagraficaBlackList = "AnagraficaBlackList";
			public const string Intermedio = "Intermedio";
			public const string SedeCO = "SedeCO";
			public const string CodIvaCO = "CodIvaCO";
			public const string CondizionePagamentoCO = "CondizionePagamentoCO";
			public const string ValutaCO = "ValutaCO";
			public const string IndiceContabile = "IndiceContabile";
			public const string AgenteMG = "AgenteMG";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG44_CLIFOR";

			public const string DittaCg18 = "CG44_DITTA_CG18";
			public const string TipoCf = "CG44_TIPOCF";
			public const string CliFor = "CG44_CLIFOR";
			public const string CodiceCg16 = "CG44_CODICE_CG16";
			public const string Guid = "CG44_GUID";
			public const string IdCliFor = "CG44_IDCLIFOR";
			public const string FlgAttivo = "CG44_FLGATTIVO";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class ClienteFornitoreMGKey : BaseKey
		{
			public ClienteFornitoreMGKey() : base()
			{
			}

			public ClienteFornitoreMGKey(ClienteFornitoreMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ClienteFornitoreMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((ClienteFornitoreMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.Decimal TipoCf
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ClienteFornitoreMG)this.EntityOwner).TipoCf;
					return _tipoCf;
				}
				set
				{
					this._tipoCf = value;
					if (this.EntityOwner != null)
						((ClienteFornitoreMG)this.EntityOwner).TipoCf = value;
				}
			}
			private System.Decimal _tipoCf;

			[DataMember]
			public System.Decimal CliFor
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ClienteFornitoreMG)this.EntityOwner).CliFor;
					return _cliFor;
				}
				set
				{
					this._cliFor = value;
					if (this.EntityOwner != null)
						((ClienteFornitoreMG)this.EntityOwner).CliFor = value;
				}
			}
			private System.Decimal _cliFor;
		}
	}
}
