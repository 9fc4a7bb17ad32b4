namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The warehouse classification of a customer or supplier (areas, categories, groupings, price lists,
	/// credit lines, document defaults); one record per CG44 customer/supplier, whose key it takes.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(CliForClassificazioniMG_Validations))]
	public class CliForClassificazioniMG : BaseEntity, IEntityWithTypedKey<CliForClassificazioniMG.CliForClassificazioniMGKey>
	{
		static CliForClassificazioniMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForClassificazioniMG), typeof(CliForClassificazioniMG_Validations)), typeof(CliForClassificazioniMG));
		}

		public CliForClassificazioniMG()
		{
			// A new classification is created and last changed today.
			_datacreaz = System.DateTime.Today;
			_dataultvar = System.DateTime.Today;
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal DittaCg18
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Decimal)Parent.GetPropertyValue("DittaCg18");
				return _dittaCg18;
			}
			set
			{
				if(!object.Equals(value, _dittaCg18) && Parent == null)
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
				else
					_dittaCg18 = value;
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public System.Decimal TipocfCg44
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Decimal)Parent.GetPropertyValue("TipoCf");
				return _tipocfCg44;
			}
			set
			{
				if(!object.Equals(value, _tipocfCg44) && Parent == null)
				{
					OnPropertyChanging("TipocfCg44");
					_tipocfCg44 = value;
					OnPropertyChanged("TipocfCg44");
				}
				else
					_tipocfCg44 = value;
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(8, 0)]
		public System.Decimal CliforCg44
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Decimal)Parent.GetPropertyValue("CliFor");
				return _cliforCg44;
			}
			set
			{
				if(!object.Equals(value, _cliforCg44) && Parent == null)
				{
					OnPropertyChanging("CliforCg44");
					_cliforCg44 = value;
					OnPropertyChanged("CliforCg44");
				}
				else
					_cliforCg44 = value;
			}
		}

		[DataMember]
		public System.String AreaMGnielsenMg0e
		{
			get { return _areaMGnielsenMg0e; }
			set
			{
				if(!object.Equals(value, _areaMGnielsenMg0e))
				{
					OnPropertyChanging("AreaMGnielsenMg0e");
					_areaMGnielsenMg0e = value;
					OnPropertyChanged("AreaMGnielsenMg0e");
				}
			}
		}

		[DataMember]
		public System.String Art62txt
		{
			get { return _art62txt; }
			set
			{
				if(!object.Equals(value, _art62txt))
				{
					OnPropertyChanging("Art62txt");
					_art62txt = value;
					OnPropertyChanged("Art62txt");
				}
			}
		}

		[DataMember]
		public System.String Coddestprev
		{
			get { return _coddestprev; }
			set
			{
				if(!object.Equals(value, _coddestprev))
				{
					OnPropertyChanging("Coddestprev");
					_coddestprev = value;
					OnPropertyChanged("Coddestprev");
				}
			}
		}

		[DataMember]
		public System.String CoddocumMg3g
		{
			get { return _coddocumMg3g; }
			set
			{
				if(!object.Equals(value, _coddocumMg3g))
				{
					OnPropertyChanging("CoddocumMg3g");
					_coddocumMg3g = value;
					OnPropertyChanged("CoddocumMg3g");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Codiclfatt
		{
			get { return _codiclfatt; }
			set
			{
				if(!object.Equals(value, _codiclfatt))
				{
					OnPropertyChanging("Codiclfatt");
					_codiclfatt = value;
					OnPropertyChanged("Codiclfatt");
				}
			}
		}

		[DataMember]
		public System.String Codprevragb
		{
			get { return _codprevragb; }
			set
			{
				if(!object.Equals(value, _codprevragb))
				{
					OnPropertyChanging("Codprevragb");
					_codprevragb = value;
					OnPropertyChanged("Codprevragb");
				}
			}
		}

		[DataMember]
		public System.String Codrifalf
		{
			get { return _codrifalf; }
			set
			{
				if(!object.Equals(value, _codrifalf))
				{
					OnPropertyChanging("Codrifalf");
					_codrifalf = value;
					OnPropertyChanged("Codrifalf");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Codrifnum
		{
			get { return _codrifnum; }
			set
			{
				if(!object.Equals(value, _codrifnum))
				{
					OnPropertyChanging("Codrifnum");
					_codrifnum = value;
					OnPropertyChanged("Codrifnum");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Datablocco
		{
			get { return _datablocco; }
			set
			{
				if(!object.Equals(value, _datablocco))
				{
					OnPropertyChanging("Datablocco");
					_datablocco = value;
					OnPropertyChanged("Datablocco");
				}
			}
		}

		[DataMember]
		public System.DateTime Datacreaz
		{
			get { return _datacreaz; }
			set
			{
				if(!object.Equals(value, _datacreaz))
				{
					OnPropertyChanging("Datacreaz");
					_datacreaz = value;
					OnPropertyChanged("Datacreaz");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Datadismis
		{
			get { return _datadismis; }
			set
			{
				if(!object.Equals(value, _datadismis))
				{
					OnPropertyChanging("Datadismis");
					_datadismis = value;
					OnPropertyChanged("Datadismis");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Datarischio
		{
			get { return _datarischio; }
			set
			{
				if(!object.Equals(value, _datarischio))
				{
					OnPropertyChanging("Datarischio");
					_datarischio = value;
					OnPropertyChanged("Datarischio");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Dataultcalsp
		{
			get { return _dataultcalsp; }
			set
			{
				if(!object.Equals(value, _dataultcalsp))
				{
					OnPropertyChanging("Dataultcalsp");
					_dataultcalsp = value;
					OnPropertyChanged("Dataultcalsp");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Dataultdoc
		{
			get { return _dataultdoc; }
			set
			{
				if(!object.Equals(value, _dataultdoc))
				{
					OnPropertyChanging("Dataultdoc");
					_dataultdoc = value;
					OnPropertyChanged("Dataultdoc");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Dataultfat
		{
			get { return _dataultfat; }
			set
			{
				if(!object.Equals(value, _dataultfat))
				{
					OnPropertyChanging("Dataultfat");
					_dataultfat = value;
					OnPropertyChanged("Dataultfat");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Dataultord
		{
			get { return _dataultord; }
			set
			{
				if(!object.Equals(value, _dataultord))
				{
					OnPropertyChanging("Dataultord");
					_dataultord = value;
					OnPropertyChanged("Dataultord");
				}
			}
		}

		[DataMember]
		public System.DateTime Dataultvar
		{
			get { return _dataultvar; }
			set
			{
				if(!object.Equals(value, _dataultvar))
				{
					OnPropertyChanging("Dataultvar");
					_dataultvar = value;
					OnPropertyChanged("Dataultvar");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Fidoaziendale
		{
			get { return _fidoaziendale; }
			set
			{
				if(!object.Equals(value, _fidoaziendale))
				{
					OnPropertyChanging("Fidoaziendale");
					_fidoaziendale = value;
					OnPropertyChanged("Fidoaziendale");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Fidofactoring
		{
			get { return _fidofactoring; }
			set
			{
				if(!object.Equals(value, _fidofactoring))
				{
					OnPropertyChanging("Fidofactoring");
					_fidofactoring = value;
					OnPropertyChanged("Fidofactoring");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Fidolivello1
		{
			get { return _fidolivello1; }
			set
			{
				if(!object.Equals(value, _fidolivello1))
				{
					OnPropertyChanging("Fidolivello1");
					_fidolivello1 = value;
					OnPropertyChanged("Fidolivello1");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Fidolivello2
		{
			get { return _fidolivello2; }
			set
			{
				if(!object.Equals(value, _fidolivello2))
				{
					OnPropertyChanging("Fidolivello2");
					_fidolivello2 = value;
					OnPropertyChanged("Fidolivello2");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Int32> Flgart62ctr
		{
			get { return _flgart62ctr; }
			set
			{
				if(!object.Equals(value, _flgart62ctr))
				{
					OnPropertyChanging("Flgart62ctr");
					_flgart62ctr = value;
					OnPropertyChanged("Flgart62ctr");
				}
			}
		}

		[DataMember]
		public System.Decimal Flgdaticlfat
		{
			get { return _flgdaticlfat; }
			set
			{
				if(!object.Equals(value, _flgdaticlfat))
				{
					OnPropertyChanging("Flgdaticlfat");
					_flgdaticlfat = value;
					OnPropertyChanged("Flgdaticlfat");
				}
			}
		}

		[DataMember]
		public System.Decimal Flgesclspepor
		{
			get { return _flgesclspepor; }
			set
			{
				if(!object.Equals(value, _flgesclspepor))
				{
					OnPropertyChanging("Flgesclspepor");
					_flgesclspepor = value;
					OnPropertyChanged("Flgesclspepor");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgEstrpayline
		{
			get { return _flgEstrpayline; }
			set
			{
				if(!object.Equals(value, _flgEstrpayline))
				{
					OnPropertyChanging("FlgEstrpayline");
					_flgEstrpayline = value;
					OnPropertyChanged("FlgEstrpayline");
				}
			}
		}

		[DataMember]
		public System.Decimal Flgprzcamp
		{
			get { return _flgprzcamp; }
			set
			{
				if(!object.Equals(value, _flgprzcamp))
				{
					OnPropertyChanging("Flgprzcamp");
					_flgprzcamp = value;
					OnPropertyChanged("Flgprzcamp");
				}
			}
		}

		[DataMember]
		public System.Decimal Flgqualita
		{
			get { return _flgqualita; }
			set
			{
				if(!object.Equals(value, _flgqualita))
				{
					OnPropertyChanging("Flgqualita");
					_flgqualita = value;
					OnPropertyChanged("Flgqualita");
				}
			}
		}

		[DataMember]
		public System.Decimal Flgrottcig
		{
			get { return _flgrottcig; }
			set
			{
				if(!object.Equals(value, _flgrottcig))
				{
					OnPropertyChanging("Flgrottcig");
					_flgrottcig = value;
					OnPropertyChanged("Flgrottcig");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Flgrottsingdoc
		{
			get { return _flgrottsingdoc; }
			set
			{
				if(!object.Equals(value, _flgrottsingdoc))
				{
					OnPropertyChanging("Flgrottsingdoc");
					_flgrottsingdoc = value;
					OnPropertyChanged("Flgrottsingdoc");
				}
			}
		}

		[DataMember]
		public System.Decimal Flgspbol
		{
			get { return _flgspbol; }
			set
			{
				if(!object.Equals(value, _flgspbol))
				{
					OnPropertyChanging("Flgspbol");
					_flgspbol = value;
					OnPropertyChanged("Flgspbol");
				}
			}
		}

		[DataMember]
		public System.Decimal Flgspeinc
		{
			get { return _flgspeinc; }
			set
			{
				if(!object.Equals(value, _flgspeinc))
				{
					OnPropertyChanging("Flgspeinc");
					_flgspeinc = value;
					OnPropertyChanged("Flgspeinc");
				}
			}
		}

		[DataMember]
		public System.Byte FlgTaxliable
		{
			get { return _flgTaxliable; }
			set
			{
				if(!object.Equals(value, _flgTaxliable))
				{
					OnPropertyChanging("FlgTaxliable");
					_flgTaxliable = value;
					OnPropertyChanged("FlgTaxliable");
				}
			}
		}

		[DataMember]
		public System.Decimal Ggcons
		{
			get { return _ggcons; }
			set
			{
				if(!object.Equals(value, _ggcons))
				{
					OnPropertyChanging("Ggcons");
					_ggcons = value;
					OnPropertyChanged("Ggcons");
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
		public System.Nullable<System.Decimal> Imparrotprec
		{
			get { return _imparrotprec; }
			set
			{
				if(!object.Equals(value, _imparrotprec))
				{
					OnPropertyChanging("Imparrotprec");
					_imparrotprec = value;
					OnPropertyChanged("Imparrotprec");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Impdaarrot
		{
			get { return _impdaarrot; }
			set
			{
				if(!object.Equals(value, _impdaarrot))
				{
					OnPropertyChanging("Impdaarrot");
					_impdaarrot = value;
					OnPropertyChanged("Impdaarrot");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Indarrinfat
		{
			get { return _indarrinfat; }
			set
			{
				if(!object.Equals(value, _indarrinfat))
				{
					OnPropertyChanging("Indarrinfat");
					_indarrinfat = value;
					OnPropertyChanged("Indarrinfat");
				}
			}
		}

		[DataMember]
		public System.Decimal Indarrl96
		{
			get { return _indarrl96; }
			set
			{
				if(!object.Equals(value, _indarrl96))
				{
					OnPropertyChanging("Indarrl96");
					_indarrl96 = value;
					OnPropertyChanged("Indarrl96");
				}
			}
		}

		[DataMember]
		public System.Decimal Indclibloc
		{
			get { return _indclibloc; }
			set
			{
				if(!object.Equals(value, _indclibloc))
				{
					OnPropertyChanging("Indclibloc");
					_indclibloc = value;
					OnPropertyChanged("Indclibloc");
				}
			}
		}

		[DataMember]
		public System.Decimal Indclifat
		{
			get { return _indclifat; }
			set
			{
				if(!object.Equals(value, _indclifat))
				{
					OnPropertyChanging("Indclifat");
					_indclifat = value;
					OnPropertyChanged("Indclifat");
				}
			}
		}

		[DataMember]
		public System.Decimal Inddesdocest
		{
			get { return _inddesdocest; }
			set
			{
				if(!object.Equals(value, _inddesdocest))
				{
					OnPropertyChanging("Inddesdocest");
					_inddesdocest = value;
					OnPropertyChanged("Inddesdocest");
				}
			}
		}

		[DataMember]
		public System.Decimal IndFattper
		{
			get { return _indFattper; }
			set
			{
				if(!object.Equals(value, _indFattper))
				{
					OnPropertyChanging("IndFattper");
					_indFattper = value;
					OnPropertyChanged("IndFattper");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Indgesfido
		{
			get { return _indgesfido; }
			set
			{
				if(!object.Equals(value, _indgesfido))
				{
					OnPropertyChanging("Indgesfido");
					_indgesfido = value;
					OnPropertyChanged("Indgesfido");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Indgiorni
		{
			get { return _indgiorni; }
			set
			{
				if(!object.Equals(value, _indgiorni))
				{
					OnPropertyChanging("Indgiorni");
					_indgiorni = value;
					OnPropertyChanged("Indgiorni");
				}
			}
		}

		[DataMember]
		public System.Decimal Indprefstdoc
		{
			get { return _indprefstdoc; }
			set
			{
				if(!object.Equals(value, _indprefstdoc))
				{
					OnPropertyChanging("Indprefstdoc");
					_indprefstdoc = value;
					OnPropertyChanged("Indprefstdoc");
				}
			}
		}

		[DataMember]
		public System.Decimal Indrottcig
		{
			get { return _indrottcig; }
			set
			{
				if(!object.Equals(value, _indrottcig))
				{
					OnPropertyChanging("Indrottcig");
					_indrottcig = value;
					OnPropertyChanged("Indrottcig");
				}
			}
		}

		[DataMember]
		public System.Decimal Indspesecum
		{
			get { return _indspesecum; }
			set
			{
				if(!object.Equals(value, _indspesecum))
				{
					OnPropertyChanging("Indspesecum");
					_indspesecum = value;
					OnPropertyChanged("Indspesecum");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Indstscadest
		{
			get { return _indstscadest; }
			set
			{
				if(!object.Equals(value, _indstscadest))
				{
					OnPropertyChanging("Indstscadest");
					_indstscadest = value;
					OnPropertyChanged("Indstscadest");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Indtestof1
		{
			get { return _indtestof1; }
			set
			{
				if(!object.Equals(value, _indtestof1))
				{
					OnPropertyChanging("Indtestof1");
					_indtestof1 = value;
					OnPropertyChanged("Indtestof1");
				}
			}
		}

		[DataMember]
		public System.String Indtestof2
		{
			get { return _indtestof2; }
			set
			{
				if(!object.Equals(value, _indtestof2))
				{
					OnPropertyChanging("Indtestof2");
					_indtestof2 = value;
					OnPropertyChanged("Indtestof2");
				}
			}
		}

		[DataMember]
		public System.String Irs1099
		{
			get { return _irs1099; }
			set
			{
				if(!object.Equals(value, _irs1099))
				{
					OnPropertyChanging("Irs1099");
					_irs1099 = value;
					OnPropertyChanged("Irs1099");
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
		public System.Decimal Magimpcor
		{
			get { return _magimpcor; }
			set
			{
				if(!object.Equals(value, _magimpcor))
				{
					OnPropertyChanging("Magimpcor");
					_magimpcor = value;
					OnPropertyChanged("Magimpcor");
				}
			}
		}

		[DataMember]
		public System.Decimal Magpercor
		{
			get { return _magpercor; }
			set
			{
				if(!object.Equals(value, _magpercor))
				{
					OnPropertyChanging("Magpercor");
					_magpercor = value;
					OnPropertyChanged("Magpercor");
				}
			}
		}

		[DataMember]
		public System.String Notebloc
		{
			get { return _notebloc; }
			set
			{
				if(!object.Equals(value, _notebloc))
				{
					OnPropertyChanging("Notebloc");
					_notebloc = value;
					OnPropertyChanged("Notebloc");
				}
			}
		}

		[DataMember]
		public System.Decimal Sc1percor
		{
			get { return _sc1percor; }
			set
			{
				if(!object.Equals(value, _sc1percor))
				{
					OnPropertyChanging("Sc1percor");
					_sc1percor = value;
					OnPropertyChanged("Sc1percor");
				}
			}
		}

		[DataMember]
		public System.Decimal Sc2percor
		{
			get { return _sc2percor; }
			set
			{
				if(!object.Equals(value, _sc2percor))
				{
					OnPropertyChanging("Sc2percor");
					_sc2percor = value;
					OnPropertyChanged("Sc2percor");
				}
			}
		}

		[DataMember]
		public System.Decimal Sc3percor
		{
			get { return _sc3percor; }
			set
			{
				if(!object.Equals(value, _sc3percor))
				{
					OnPropertyChanging("Sc3percor");
					_sc3percor = value;
					OnPropertyChanged("Sc3percor");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> Scaglspbanc
		{
			get { return _scaglspbanc; }
			set
			{
				if(!object.Equals(value, _scaglspbanc))
				{
					OnPropertyChanging("Scaglspbanc");
					_scaglspbanc = value;
					OnPropertyChanged("Scaglspbanc");
				}
			}
		}

		[DataMember]
		public System.Decimal Scimpcor
		{
			get { return _scimpcor; }
			set
			{
				if(!object.Equals(value, _scimpcor))
				{
					OnPropertyChanging("Scimpcor");
					_scimpcor = value;
					OnPropertyChanged("Scimpcor");
				}
			}
		}

		[DataMember]
		public System.Decimal Scperpiede
		{
			get { return _scperpiede; }
			set
			{
				if(!object.Equals(value, _scperpiede))
				{
					OnPropertyChanging("Scperpiede");
					_scperpiede = value;
					OnPropertyChanged("Scperpiede");
				}
			}
		}

		[DataMember]
		public System.String Taxexemptionno
		{
			get { return _taxexemptionno; }
			set
			{
				if(!object.Equals(value, _taxexemptionno))
				{
					OnPropertyChanging("Taxexemptionno");
					_taxexemptionno = value;
					OnPropertyChanged("Taxexemptionno");
				}
			}
		}

		[DataMember]
		public System.Decimal Tipoclxdoc
		{
			get { return _tipoclxdoc; }
			set
			{
				if(!object.Equals(value, _tipoclxdoc))
				{
					OnPropertyChanging("Tipoclxdoc");
					_tipoclxdoc = value;
					OnPropertyChanged("Tipoclxdoc");
				}
			}
		}

		private System.Decimal _dittaCg18;
		private System.Decimal _tipocfCg44;
		private System.Decimal _cliforCg44;
		private System.String _areaMGnielsenMg0e;
		private System.String _art62txt;
		private System.String _coddestprev;
		private System.String _coddocumMg3g;
		private System.Nullable<System.Decimal> _codiclfatt;
		private System.String _codprevragb;
		private System.String _codrifalf;
		private System.Nullable<System.Decimal> _codrifnum;
		private System.Nullable<System.DateTime> _datablocco;
		private System.DateTime _datacreaz;
		private System.Nullable<System.DateTime> _datadismis;
		private System.Nullable<System.DateTime> _datarischio;
		private System.Nullable<System.DateTime> _dataultcalsp;
		private System.Nullable<System.DateTime> _dataultdoc;
		private System.Nullable<System.DateTime> _dataultfat;
		private System.Nullable<System.DateTime> _dataultord;
		private System.DateTime _dataultvar;
		private System.Nullable<System.Decimal> _fidoaziendale;
		private System.Nullable<System.Decimal> _fidofactoring;
		private System.Nullable<System.Decimal> _fidolivello1;
		private System.Nullable<System.Decimal> _fidolivello2;
		private System.Nullable<System.Int32> _flgart62ctr;
		private System.Decimal _flgdaticlfat;
		private System.Decimal _flgesclspepor;
		private System.Decimal _flgEstrpayline;
		private System.Decimal _flgprzcamp;
		private System.Decimal _flgqualita;
		private System.Decimal _flgrottcig;
		private System.Nullable<System.Decimal> _flgrottsingdoc;
		private System.Decimal _flgspbol;
		private System.Decimal _flgspeinc;
		private System.Byte _flgTaxliable;
		private System.Decimal _ggcons;
		private System.Nullable<System.Decimal> _idmediaCg99;
		private System.Nullable<System.Decimal> _imparrotprec;
		private System.Nullable<System.Decimal> _impdaarrot;
		private System.Nullable<System.Decimal> _indarrinfat;
		private System.Decimal _indarrl96;
		private System.Decimal _indclibloc;
		private System.Decimal _indclifat;
		private System.Decimal _inddesdocest;
		private System.Decimal _indFattper;
		private System.Nullable<System.Decimal> _indgesfido;
		private System.Nullable<System.Decimal> _indgiorni;
		private System.Decimal _indprefstdoc;
		private System.Decimal _indrottcig;
		private System.Decimal _indspesecum;
		private System.Nullable<System.Decimal> _indstscadest;
		private System.Nullable<System.Decimal> _indtestof1;
		private System.String _indtestof2;
		private System.String _irs1099;
		private System.Nullable<System.DateTime> _lastchange;
		private System.Decimal _magimpcor;
		private System.Decimal _magpercor;
		private System.String _notebloc;
		private System.Decimal _sc1percor;
		private System.Decimal _sc2percor;
		private System.Decimal _sc3percor;
		private System.Nullable<System.Decimal> _scaglspbanc;
		private System.Decimal _scimpcor;
		private System.Decimal _scperpiede;
		private System.String _taxexemptionno;
		private System.Decimal _tipoclxdoc;

		public new CliForClassificazioniMG.CliForClassificazioniMGKey CurrentKey
		{
			get { return (CliForClassificazioniMG.CliForClassificazioniMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Relations
		[DataMember]
		[ExternalRelation()]
		public AreaMG AreaMG
		{
			get { return _areaMG; }
			set
			{
				if (!object.Equals(value, _areaMG))
				{
					OnPropertyChanging("AreaMG");
					_areaMG = value;
					OnPropertyChanged("AreaMG");
				}
			}
		}
		private AreaMG _areaMG;

		[DataMember]
		[ExternalRelation()]
		public CategoriaMG CategoriaMG
		{
			get { return _categoriaMG; }
			set
			{
				if (!object.Equals(value, _categoriaMG))
				{
					OnPropertyChanging("CategoriaMG");
					_categoriaMG = value;
					OnPropertyChanged("CategoriaMG");
				}
			}
		}
		private CategoriaMG _categoriaMG;

		[DataMember]
		[ExternalRelation()]
		public CodiceListinoPiuArticoliMG CodiceListinoPiuArticoli
		{
			get { return _codiceListinoPiuArticoli; }
			set
			{
				if (!object.Equals(value, _codiceListinoPiuArticoli))
				{
					OnPropertyChanging("CodiceListinoPiuArticoli");
					_codiceListinoPiuArticoli = value;
					OnPropertyChanged("CodiceListinoPiuArticoli");
				}
			}
		}
		private CodiceListinoPiuArticoliMG _codiceListinoPiuArticoli;

		[DataMember]
		[ExternalRelation()]
		public CodiceListinoVenditaAcquistoMG CodiceListinoVenditaAcquisto
		{
			get { return _codiceListinoVenditaAcquisto; }
			set
			{
				if (!object.Equals(value, _codiceListinoVenditaAcquisto))
				{
					OnPropertyChanging("CodiceListinoVenditaAcquisto");
					_codiceListinoVenditaAcquisto = value;
					OnPropertyChanged("CodiceListinoVenditaAcquisto");
				}
			}
		}
		private CodiceListinoVenditaAcquistoMG _codiceListinoVenditaAcquisto;

		[DataMember]
		[ExternalRelation()]
		public MacroAreaMG MacAreaMG
		{
			get { return _macAreaMG; }
			set
			{
				if (!object.Equals(value, _macAreaMG))
				{
					OnPropertyChanging("MacAreaMG");
					_macAreaMG = value;
					OnPropertyChanged("MacAreaMG");
				}
			}
		}
		private MacroAreaMG _macAreaMG;

		[DataMember]
		[ExternalRelation()]
		public MacroCategoriaMG MacroCategoriaMG
		{
			get { return _macroCategoriaMG; }
			set
			{
				if (!object.Equals(value, _macroCategoriaMG))
				{
					OnPropertyChanging("MacroCategoriaMG");
					_macroCategoriaMG = value;
					OnPropertyChanged("MacroCategoriaMG");
				}
			}
		}
		private MacroCategoriaMG _macroCategoriaMG;

		[DataMember]
		[ExternalRelation()]
		public Raggruppamento1MG Raggruppamento1MG
		{
			get { return _raggruppamento1MG; }
			set
			{
				if (!object.Equals(value, _raggruppamento1MG))
				{
					OnPropertyChanging("Raggruppamento1MG");
					_raggruppamento1MG = value;
					OnPropertyChanged("Raggruppamento1MG");
				}
			}
		}
		private Raggruppamento1MG _raggruppamento1MG;

		[DataMember]
		[ExternalRelation()]
		public Raggruppamento2MG Raggruppamento2MG
		{
			get { return _raggruppamento2MG; }
			set
			{
				if (!object.Equals(value, _raggruppamento2MG))
				{
					OnPropertyChanging("Raggruppamento2MG");
					_raggruppamento2MG = value;
					OnPropertyChanged("Raggruppamento2MG");
				}
			}
		}
		private Raggruppamento2MG _raggruppamento2MG;

		[DataMember]
		[ExternalRelation()]
		public Raggruppamento3MG Raggruppamento3MG
		{
			get { return _raggruppamento3MG; }
			set
			{
				if (!object.Equals(value, _raggruppamento3MG))
				{
					OnPropertyChanging("Raggruppamento3MG");
					_raggruppamento3MG = value;
					OnPropertyChanged("Raggruppamento3MG");
				}
			}
		}
		private Raggruppamento3MG _raggruppamento3MG;

		[DataMember]
		[ExternalRelation()]
		public SottoCategoriaMG SottoCategoriaMG
		{
			get { return _sottoCategoriaMG; }
			set
			{
				if (!object.Equals(value, _sottoCategoriaMG))
				{
					OnPropertyChanging("SottoCategoriaMG");
					_sottoCategoriaMG = value;
					OnPropertyChanged("SottoCategoriaMG");
				}
			}
		}
		private SottoCategoriaMG _sottoCategoriaMG;

		[DataMember]
		[ExternalRelation()]
		public SpesaVariaMG SpesaFissa1
		{
			get { return _spesaFissa1; }
			set
			{
				if (!object.Equals(value, _spesaFissa1))
				{
					OnPropertyChanging("SpesaFissa1");
					_spesaFissa1 = value;
					OnPropertyChanged("SpesaFissa1");
				}
			}
		}
		private SpesaVariaMG _spesaFissa1;

		[DataMember]
		[ExternalRelation()]
		public SpesaVariaMG SpesaFissa2
		{
			get { return _spesaFissa2; }
			set
			{
				if (!object.Equals(value, _spesaFissa2))
				{
					OnPropertyChanging("SpesaFissa2");
					_spesaFissa2 = value;
					OnPropertyChanged("SpesaFissa2");
				}
			}
		}
		private SpesaVariaMG _spesaFissa2;

		[DataMember]
		[ExternalRelation()]
		public TestoFissoMG TestoFisso1
		{
			get { return _testoFisso1; }
			set
			{
				if (!object.Equals(value, _testoFisso1))
				{
					OnPropertyChanging("TestoFisso1");
					_testoFisso1 = value;
					OnPropertyChanged("TestoFisso1");
				}
			}
		}
		private TestoFissoMG _testoFisso1;

		[DataMember]
		[ExternalRelation()]
		public TestoFissoMG TestoFisso2
		{
			get { return _testoFisso2; }
			set
			{
				if (!object.Equals(value, _testoFisso2))
				{
					OnPropertyChanging("TestoFisso2");
					_testoFisso2 = value;
					OnPropertyChanged("TestoFisso2");
				}
			}
		}
		private TestoFissoMG _testoFisso2;

		[DataMember]
		[ExternalRelation()]
		public ZonaMG ZonaMG
		{
			get { return _zonaMG; }
			set
			{
				if (!object.Equals(value, _zonaMG))
				{
					OnPropertyChanging("ZonaMG");
					_zonaMG = value;
					OnPropertyChanged("ZonaMG");
				}
			}
		}
		private ZonaMG _zonaMG;

		[DataMember]
		public ClienteFornitoreMG Parent
		{
			get { return ((IEntity)this).ParentEntity as ClienteFornitoreMG; }
			set
			{
				if(!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					OnPropertyChanged("Parent");
				}
			}
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (CliForClassificazioniMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.TipocfCg44, other.TipocfCg44)) return false;
			if (!object.Equals(this.CliforCg44, other.CliforCg44)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<CliForClassificazioniMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ this.TipocfCg44.GetHashCode() ^ this.CliforCg44.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<CliForClassificazioniMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(CliForClassificazioniMG obj, CliForClassificazioniMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(CliForClassificazioniMG obj, CliForClassificazioniMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new CliForClassificazioniMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new CliForClassificazioniMGKey((CliForClassificazioniMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "CliForClassificazioniMG";
			public const string EntitySetName = "CliForClassificazioniMGSet";

			public const string DittaCg18 = "DittaCg18";
			public const string TipocfCg44 = "TipocfCg44";
			public const string CliforCg44 = "CliforCg44";
			public const string AreaMGnielsenMg0e = "AreaMGnielsenMg0e";
			public const string Art62txt = "Art62txt";
			public const string Coddestprev = "Coddestprev";
			public const string CoddocumMg3g = "CoddocumMg3g";
			public const string Codiclfatt = "Codiclfatt";
			public const string Codprevragb = "Codprevragb";
			public const string Codrifalf = "Codrifalf";
			public const string Codrifnum = "Codrifnum";
			public const string Datablocco = "Datablocco";
			public const string Datacreaz = "Datacreaz";
			public const string Datadismis = "Datadismis";
			public const string Datarischio = "Datarischio";
			public const string Dataultcalsp = "Dataultcalsp";
			public const string Dataultdoc = "Dataultdoc";
			public const string Dataultfat = "Dataultfat";
			public const string Dataultord = "Dataultord";
			public const string Dataultvar = "Dataultvar";
			public const string Fidoaziendale = "Fidoaziendale";
			public const string Fidofactoring = "Fidofactoring";
			public const string Fidolivello1 = "Fidolivello1";
			public const string Fidolivello2 = "Fidolivello2";
			public const string Flgart62ctr = "Flgart62ctr";
			public const string Flgdaticlfat = "Flgdaticlfat";
			public const string Flgesclspepor = "Flgesclspepor";
			public const string FlgEstrpayline = "FlgEstrpayline";
			public const string Flgprzcamp = "Flgprzcamp";
			public const string Flgqualita = "Flgqualita";
			public const string Flgrottcig = "Flgrottcig";
			public const string Flgrottsingdoc = "Flgrottsingdoc";
			public const string Flgspbol = "Flgspbol";
			public const string Flgspeinc = "Flgspeinc";
			public const string FlgTaxliable = "FlgTaxliable";
			public const string Ggcons = "Ggcons";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Imparrotprec = "Imparrotprec";
			public const string Impdaarrot = "Impdaarrot";
			public const string Indarrinfat = "Indarrinfat";
			public const string Indarrl96 = "Indarrl96";
			public const string Indclibloc = "Indclibloc";
			public const string Indclifat = "Indclifat";
			public const string Inddesdocest = "Inddesdocest";
			public const string IndFattper = "IndFattper";
			public const string Indgesfido = "Indgesfido";
			public const string Indgiorni = "Indgiorni";
			public const string Indprefstdoc = "Indprefstdoc";
			public const string Indrottcig = "Indrottcig";
			public const string Indspesecum = "Indspesecum";
			public const string Indstscadest = "Indstscadest";
			public const string Indtestof1 = "Indtestof1";
			public const string Indtestof2 = "Indtestof2";
			public const string Irs1099 = "Irs1099";
			public const string Lastchange = "Lastchange";
			public const string Magimpcor = "Magimpcor";
			public const string Magpercor = "Magpercor";
			public const string Notebloc = "Notebloc";
			public const string Sc1percor = "Sc1percor";
			public const string Sc2percor = "Sc2percor";
			public const string Sc3percor = "Sc3percor";
			public const string Scaglspbanc = "Scaglspbanc";
			public const string Scimpcor = "Scimpcor";
			public const string Scperpiede = "Scperpiede";
			public const string Taxexemptionno = "Taxexemptionno";
			public const string Tipoclxdoc = "Tipoclxdoc";
			public const string AreaMG = "AreaMG";
			public const string CategoriaMG = "CategoriaMG";
			public const string CodiceListinoPiuArticoli = "CodiceListinoPiuArticoli";
			public const string CodiceListinoVenditaAcquisto = "CodiceListinoVenditaAcquisto";
			public const string MacAreaMG = "MacAreaMG";
			public const string MacroCategoriaMG = "MacroCategoriaMG";
			public const string Raggruppamento1MG = "Raggruppamento1MG";
			public const string Raggruppamento2MG = "Raggruppamento2MG";
			public const string Raggruppamento3MG = "Raggruppamento3MG";
			public const string SottoCategoriaMG = "SottoCategoriaMG";
			public const string SpesaFissa1 = "SpesaFissa1";
			public const string SpesaFissa2 = "SpesaFissa2";
			public const string TestoFisso1 = "TestoFisso1";
			public const string TestoFisso2 = "TestoFisso2";
			public const string ZonaMG = "ZonaMG";
			public const string Parent = "Parent";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class CliForClassificazioniMGKey : BaseKey
		{
			public CliForClassificazioniMGKey() : base()
			{
			}

			public CliForClassificazioniMGKey(CliForClassificazioniMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CliForClassificazioniMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((CliForClassificazioniMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.Decimal TipocfCg44
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CliForClassificazioniMG)this.EntityOwner).TipocfCg44;
					return _tipocfCg44;
				}
				set
				{
					this._tipocfCg44 = value;
					if (this.EntityOwner != null)
						((CliForClassificazioniMG)this.EntityOwner).TipocfCg44 = value;
				}
			}
			private System.Decimal _tipocfCg44;

			[DataMember]
			public System.Decimal CliforCg44
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CliForClassificazioniMG)this.EntityOwner).CliforCg44;
					return _cliforCg44;
				}
				set
				{
					this._cliforCg44 = value;
					if (this.EntityOwner != null)
						((CliForClassificazioniMG)this.EntityOwner).CliforCg44 = value;
				}
			}
			private System.Decimal _cliforCg44;
		}
	}
}
