namespace SolraDex.Alyante.PD_LorreLor
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A material registration sent by the MES: the quantity of a component (item, variant, lot or
	/// serial number) taken from a warehouse for a production order, beside the progress
	/// registrations of McRegAvanzPD (PL02_REGAVANZ), and like them kept in its own table until
	/// the registrations are processed (Processato, DataProc, Errori). Azienda, Id, NumReg and
	/// ProgRiga are mandatory, as in PL02.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(McRegMatPD_Validations))]
	public class McRegMatPD : BaseEntity, IEntityWithTypedKey<McRegMatPD.McRegMatPDKey>
	{
		static McRegMatPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McRegMatPD), typeof(McRegMatPD_Validations)), typeof(McRegMatPD));
		}

		public McRegMatPD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(18, 0)]
		public decimal Id
		{
			get { return _id; }
			set
			{
				if(!object.Equals(value, _id))
				{
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public decimal Azienda
		{
			get { return _azienda; }
			set
			{
				if(!object.Equals(value, _azienda))
				{
					OnPropertyChanging("Azienda");
					_azienda = value;
					OnPropertyChanged("Azienda");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(12)]
		public string NumReg
		{
			get { return _numReg; }
			set
			{
				if(!object.Equals(value, _numReg))
				{
					OnPropertyChanging("NumReg");
					_numReg = value;
					OnPropertyChanged("NumReg");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(6, 0)]
		public decimal ProgRiga
		{
			get { return _progRiga; }
			set
			{
				if(!object.Equals(value, _progRiga))
				{
					OnPropertyChanging("ProgRiga");
					_progRiga = value;
					OnPropertyChanged("ProgRiga");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public Nullable<decimal> NumeroFase
		{
			get { return _numeroFase; }
			set
			{
				if(!object.Equals(value, _numeroFase))
				{
					OnPropertyChanging("NumeroFase");
					_numeroFase = value;
					OnPropertyChanged("NumeroFase");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(25)]
		public string Articolo
		{
			get { return _articolo; }
			set
			{
				if(!object.Equals(value, _articolo))
				{
					OnPropertyChanging("Articolo");
					_articolo = value;
					OnPropertyChanged("Articolo");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public string Variante
		{
			get { return _variante; }
			set
			{
				if(!object.Equals(value, _variante))
				{
					OnPropertyChanging("Variante");
					_variante = value;
					OnPropertyChanged("Variante");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		public string Deposito
		{
			get { return _deposito; }
			set
			{
				if(!object.Equals(value, _deposito))
				{
					OnPropertyChanging("Deposito");
					_deposito = value;
					OnPropertyChanged("Deposito");
				}
			}
		}

		[DataMember]
		[MaxTextLength(25)]
		public string CodLotto
		{
			get { return _codLotto; }
			set
			{
				if(!object.Equals(value, _codLotto))
				{
					OnPropertyChanging("CodLotto");
					_codLotto = value;
					OnPropertyChanged("CodLotto");
				}
			}
		}

		[DataMember]
		public Nullable<System.DateTime> Datascadlotto
		{
			get { return _datascadlotto; }
			set
			{
				if(!object.Equals(value, _datascadlotto))
				{
					OnPropertyChanging("Datascadlotto");
					_datascadlotto = value;
					OnPropertyChanged("Datascadlotto");
				}
			}
		}

		[DataMember]
		[MaxTextLength(25)]
		public string Sernum
		{
			get { return _sernum; }
			set
			{
				if(!object.Equals(value, _sernum))
				{
					OnPropertyChanging("Sernum");
					_sernum = value;
					OnPropertyChanged("Sernum");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(13, 3)]
		public Nullable<decimal> Quantita
		{
			get { return _quantita; }
			set
			{
				if(!object.Equals(value, _quantita))
				{
					OnPropertyChanging("Quantita");
					_quantita = value;
					OnPropertyChanged("Quantita");
				}
			}
		}

		[DataMember]
		[MaxTextLength(5)]
		public string CodiceOperatore
		{
			get { return _codiceOperatore; }
			set
			{
				if(!object.Equals(value, _codiceOperatore))
				{
					OnPropertyChanging("CodiceOperatore");
					_codiceOperatore = value;
					OnPropertyChanged("CodiceOperatore");
				}
			}
		}

		[DataMember]
		public Nullable<System.DateTime> Data
		{
			get { return _data; }
			set
			{
				if(!object.Equals(value, _data))
				{
					OnPropertyChanging("Data");
					_data = value;
					OnPropertyChanged("Data");
				}
			}
		}

		[DataMember]
		public Nullable<short> Processato
		{
			get { return _processato; }
			set
			{
				if(!object.Equals(value, _processato))
				{
					OnPropertyChanging("Processato");
					_processato = value;
					OnPropertyChanged("Processato");
				}
			}
		}

		[DataMember]
		public Nullable<System.DateTime> DataProc
		{
			get { return _dataProc; }
			set
			{
				if(!object.Equals(value, _dataProc))
				{
					OnPropertyChanging("DataProc");
					_dataProc = value;
					OnPropertyChanged("DataProc");
				}
			}
		}

		[DataMember]
		[MaxTextLength(500)]
		public string Errori
		{
			get { return _errori; }
			set
			{
				if(!object.Equals(value, _errori))
				{
					OnPropertyChanging("Errori");
					_errori = value;
					OnPropertyChanged("Errori");
				}
			}
		}

		[DataMember]
		[MaxTextLength(1)]
		public string Stato
		{
			get { return _stato; }
			set
			{
				if(!object.Equals(value, _stato))
				{
					OnPropertyChanging("Stato");
					_stato = value;
					OnPropertyChanged("Stato");
				}
			}
		}

		[DataMember]
		[MaxTextLength(500)]
		public string Rifext
		{
			get { return _rifext; }
			set
			{
				if(!object.Equals(value, _rifext))
				{
					OnPropertyChanging("Rifext");
					_rifext = value;
					OnPropertyChanged("Rifext");
				}
			}
		}

		private decimal _id;
		private decimal _azienda;
		private string _numReg;
		private decimal _progRiga;
		private Nullable<decimal> _numeroFase;
		private string _articolo;
		private string _variante;
		private string _deposito;
		private string _codLotto;
		private Nullable<System.DateTime> _datascadlotto;
		private string _sernum;
		private Nullable<decimal> _quantita;
		private string _codiceOperatore;
		private Nullable<System.DateTime> _data;
		private Nullable<short> _processato;
		private Nullable<System.DateTime> _dataProc;
		private string _errori;
		private string _stato;
		private string _rifext;

		public new McRegMatPD.McRegMatPDKey CurrentKey
		{
			get { return (McRegMatPD.McRegMatPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (McRegMatPD)obj;
			if (!object.Equals(this.Id, other.Id)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<McRegMatPD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Id.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<McRegMatPD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(McRegMatPD obj, McRegMatPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(McRegMatPD obj, McRegMatPD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new McRegMatPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new McRegMatPDKey((McRegMatPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "McRegMatPD";
			public const string EntitySetName = "McRegMatPDSet";

			public const string Id = "Id";
			public const string Azienda = "Azienda";
			public const string NumReg = "NumReg";
			public const string ProgRiga = "ProgRiga";
			public const string NumeroFase = "NumeroFase";
			public const string Articolo = "Articolo";
			public const string Variante = "Variante";
			public const string Deposito = "Deposito";
			public const string CodLotto = "CodLotto";
			public const string Datascadlotto = "Datascadlotto";
			public const string Sernum = "Sernum";
			public const string Quantita = "Quantita";
			public const string CodiceOperatore = "CodiceOperatore";
			public const string Data = "Data";
			public const string Processato = "Processato";
			public const string DataProc = "DataProc";
			public const string Errori = "Errori";
			public const string Stato = "Stato";
			public const string Rifext = "Rifext";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PL03_REGMAT";

			public const string Id = "PL03_ID";
			public const string Azienda = "PL03_DITTA_CG18";
			public const string NumReg = "PL03_NUMREG_CO99";
			public const string ProgRiga = "PL03_PROGRIGA";
			public const string NumeroFase = "PL03_NUMERO_FASE";
			public const string Articolo = "PL03_ARTICOLO";
			public const string Variante = "PL03_VARIANTE";
			public const string Deposito = "PL03_DEPOSITO";
			public const string CodLotto = "PL03_CODLOTTO";
			public const string Datascadlotto = "PL03_DATASCADLOTTO";
			public const string Sernum = "PL03_SERNUM";
			public const string Quantita = "PL03_QUANTITA";
			public const string CodiceOperatore = "PL03_CODICE_OPERATORE";
			public const string Data = "PL03_DATA";
			public const string Processato = "PL03_PROCESSATO";
			public const string DataProc = "PL03_DATA_PROC";
			public const string Errori = "PL03_ERRORI";
			public const string Stato = "PL03_STATO";
			public const string Rifext = "PL03_RIFEXT";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class McRegMatPDKey : BaseKey
		{
			public McRegMatPDKey() : base()
			{
			}

			public McRegMatPDKey(McRegMatPD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public decimal Id
			{
				get
				{
					if (this.EntityOwner != null)
						return ((McRegMatPD)this.EntityOwner).Id;
					return _id;
				}
				set
				{
					this._id = value;
					if (this.EntityOwner != null)
						((McRegMatPD)this.EntityOwner).Id = value;
				}
			}
			private decimal _id;
		}
	}
}
