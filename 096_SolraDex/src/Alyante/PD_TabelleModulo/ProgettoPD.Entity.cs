namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A project of the company (PD68_PROGETTI), keyed by company and project code. It owns its nodes
	/// (Nodi, NodoPD) and its activities (Attivita, AttivitaProgettoPD), which take company and
	/// project code from it, names its type (TipoPd, TipoProgettoPD) and is published to the
	/// document archive like the job orders (IWithPubblicazioneAttuale).
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ProgettoPD_Validations))]
	public class ProgettoPD : BaseEntity, IEntityWithTypedKey<ProgettoPD.ProgettoPDKey>, SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale
	{
		static ProgettoPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ProgettoPD), typeof(ProgettoPD_Validations)), typeof(ProgettoPD));
		}

		public ProgettoPD()
		{
			// Each new project gets its own GUID, replaced by the publication's once one is attached.
			Pd68Guid = Guid.NewGuid();
		}

		#region Properties
		[DataMember]
		[MaxTextLength(4)]
		public System.String CodCausalePd61
		{
			get { return _codCausalePd61; }
			set
			{
				if(!object.Equals(value, _codCausalePd61))
				{
					OnPropertyChanging("CodCausalePd61");
					_codCausalePd61 = value;
					OnPropertyChanged("CodCausalePd61");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(8, 0)]
		public System.Nullable<System.Decimal> CodCliCg44
		{
			get { return _codCliCg44; }
			set
			{
				if(!object.Equals(value, _codCliCg44))
				{
					OnPropertyChanging("CodCliCg44");
					_codCliCg44 = value;
					OnPropertyChanged("CodCliCg44");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public System.String CodDestinMg22
		{
			get { return _codDestinMg22; }
			set
			{
				if(!object.Equals(value, _codDestinMg22))
				{
					OnPropertyChanging("CodDestinMg22");
					_codDestinMg22 = value;
					OnPropertyChanged("CodDestinMg22");
				}
			}
		}

		[DataMember]
		[MaxTextLength(4)]
		public System.String CodiceivaCg28
		{
			get { return _codiceivaCg28; }
			set
			{
				if(!object.Equals(value, _codiceivaCg28))
				{
					OnPropertyChanging("CodiceivaCg28");
					_codiceivaCg28 = value;
					OnPropertyChanged("CodiceivaCg28");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(25)]
		public System.String CodProg
		{
			get { return _codProg; }
			set
			{
				if(!object.Equals(value, _codProg))
				{
					OnPropertyChanging("CodProg");
					_codProg = value;
					OnPropertyChanged("CodProg");
				}
			}
		}

		[DataMember]
		[MaxTextLength(72)]
		public System.String Descrprog
		{
			get { return _descrprog; }
			set
			{
				if(!object.Equals(value, _descrprog))
				{
					OnPropertyChanging("Descrprog");
					_descrprog = value;
					OnPropertyChanged("Descrprog");
				}
			}
		}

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
		public System.Guid Pd68Guid
		{
			get { return _pd68Guid; }
			set
			{
				if(!object.Equals(value, _pd68Guid))
				{
					OnPropertyChanging("Pd68Guid");
					_pd68Guid = value;
					OnPropertyChanged("Pd68Guid");
				}
			}
		}

		[DataMember]
		[MaxTextLength(80)]
		public System.String RagsocCg16
		{
			get { return _ragsocCg16; }
			set
			{
				if(!object.Equals(value, _ragsocCg16))
				{
					OnPropertyChanging("RagsocCg16");
					_ragsocCg16 = value;
					OnPropertyChanged("RagsocCg16");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public System.String TipoPd1d
		{
			get { return _tipoPd1d; }
			set
			{
				if(!object.Equals(value, _tipoPd1d))
				{
					OnPropertyChanging("TipoPd1d");
					_tipoPd1d = value;
					OnPropertyChanged("TipoPd1d");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public System.Nullable<System.Decimal> Tipoprog
		{
			get { return _tipoprog; }
			set
			{
				if(!object.Equals(value, _tipoprog))
				{
					OnPropertyChanging("Tipoprog");
					_tipoprog = value;
					OnPropertyChanged("Tipoprog");
				}
			}
		}

		private System.String _codCausalePd61;
		private System.Nullable<System.Decimal> _codCliCg44;
		private System.String _codDestinMg22;
		private System.String _codiceivaCg28;
		private System.String _codProg;
		private System.String _descrprog;
		private System.Decimal _dittaCg18;
		private System.Guid _pd68Guid;
		private System.String _ragsocCg16;
		private System.String _tipoPd1d;
		private System.Nullable<System.Decimal> _tipoprog;

		public new ProgettoPD.ProgettoPDKey CurrentKey
		{
			get { return (ProgettoPD.ProgettoPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Relations
		/// <summary>
		/// The nodes of the project; each node attached to the set takes the project as its Parent.
		/// </summary>
		[DataMember]
		[InternalMultipleRelation()]
		public NodoPDSet Nodi
		{
			get
			{
				if(_nodi == null)
				{
					_nodi = new NodoPDSet(this);
					AddChildrenCollection(_nodi);
				}
				return _nodi;
			}
			internal set
			{
				if(!object.Equals(value, _nodi))
				{
					OnPropertyChanging("Nodi");
					if(_nodi != null)
						RemoveChildrenCollection(_nodi);
					_nodi = value;
					AddChildrenCollection(_nodi);
					OnPropertyChanged("Nodi");
				}
			}
		}

		/// <summary>
		/// The activities of the project; each activity attached to the set takes the project as its
		/// Parent.
		/// </summary>
		[DataMember]
		[InternalMultipleRelation()]
		public AttivitaProgettoPDSet Attivita
		{
			get
			{
				if(_attivita == null)
				{
					_attivita = new AttivitaProgettoPDSet(this);
					AddChildrenCollection(_attivita);
				}
				return _attivita;
			}
			internal set
			{
				if(!object.Equals(value, _attivita))
				{
					OnPropertyChanging("Attivita");
					if(_attivita != null)
						RemoveChildrenCollection(_attivita);
					_attivita = value;
					AddChildrenCollection(_attivita);
					OnPropertyChanged("Attivita");
				}
			}
		}

		/// <summary>
		/// The type of the project; linking it sets TipoPd1d to its code, unlinking clears it.
		/// </summary>
		[DataMember]
		[ExternalRelation]
		public TipoProgettoPD TipoPd
		{
			get { return _tipoPd; }
			set
			{
				if(!object.Equals(value, _tipoPd))
				{
					OnPropertyChanging("TipoPd");
					_tipoPd = value;
					TipoPd1d = value != null ? (string)value.GetPropertyValue("Codice") : null;
					OnPropertyChanged("TipoPd");
				}
			}
		}

		public void SetExternal_TipoPd_FromKey(TipoProgettoPD.TipoProgettoPDKey externalKey)
		{
			LoadExternal("TipoPd", externalKey);
		}

		[DataMember]
		internal SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO { get; set; }

		/// <summary>
		/// The publication of the project in the document archive; attaching one gives the project
		/// its GUID, clearing it keeps the old one for deletion on save.
		/// </summary>
		[DataMember]
		[InternalSingleRelation()]
		public SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO PubblicazioneAttualeCO
		{
			get { return _pubblicazioneAttualeCO; }
			internal set
			{
				if(!object.Equals(value, _pubblicazioneAttualeCO))
				{
					ValidateInternalRelationCondition<SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);
					OnPropertyChanging("PubblicazioneAttualeCO");
					if(value == null)
						RemovedPubblicazioneAttualeCO = _pubblicazioneAttualeCO;
					else
						((IEntity)value).ParentEntity = this;
					_pubblicazioneAttualeCO = value;
					if(value != null)
						Pd68Guid = (Guid)value.GetPropertyValue("Guid");
					if(OnPubblicazioneAttualePropertyChanged != null)
						OnPubblicazioneAttualePropertyChanged(this, new SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs(value));
					OnPropertyChanged("PubblicazioneAttualeCO");
				}
			}
		}

		public event EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;

		public SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO CreateNewEntityPubblicazioneAttualeCO()
		{
			var result = new SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO();
			((IEntity)result).InitializeWithDefaults();
			return result;
		}

		protected override IEnumerable<IEntity> GetRemovableEntities()
		{
			yield return RemovedPubblicazioneAttualeCO;
		}

		private NodoPDSet _nodi;
		private AttivitaProgettoPDSet _attivita;
		private TipoProgettoPD _tipoPd;
		private SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO _pubblicazioneAttualeCO;
		#endregion

		#region IWithPubblicazioneAttuale
		string SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.EntityName
		{
			get { return Informations.EntityName; }
		}

		SolraDex.AlyCE.Shared.Contracts.DomainModel.IPubblicazioneAttualeContract SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.PubblicazioneAttuale
		{
			get { return PubblicazioneAttualeCO; }
		}

		Guid SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.Guid
		{
			get { return Pd68Guid; }
		}

		/// <summary>
		/// The archive code of the projects, the one before their nodes' (51).
		/// </summary>
		int SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.EntityCode
		{
			get { return 50; }
		}

		object[] SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.AdditionalParams
		{
			get { return null; }
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (ProgettoPD)obj;
			if (!object.Equals(this.CodProg, other.CodProg)) return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<ProgettoPD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.CodProg == null ? 0 : this.CodProg.GetHashCode()) ^ this.DittaCg18.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<ProgettoPD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(ProgettoPD obj, ProgettoPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(ProgettoPD obj, ProgettoPD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new ProgettoPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new ProgettoPDKey((ProgettoPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "ProgettoPD";
			public const string EntitySetName = "ProgettoPDSet";

			public const string CodCausalePd61 = "CodCausalePd61";
			public const string CodCliCg44 = "CodCliCg44";
			public const string CodDestinMg22 = "CodDestinMg22";
			public const string CodiceivaCg28 = "CodiceivaCg28";
			public const string CodProg = "CodProg";
			public const string Descrprog = "Descrprog";
			public const string DittaCg18 = "DittaCg18";
			public const string Pd68Guid = "Pd68Guid";
			public const string RagsocCg16 = "RagsocCg16";
			public const string TipoPd1d = "TipoPd1d";
			public const string Tipoprog = "Tipoprog";
			public const string Nodi = "Nodi";
			public const string Attivita = "Attivita";
			public const string TipoPd = "TipoPd";
			public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PD68_PROGETTI";

			public const string CodCausalePd61 = "PD68_CODCAUSALE_PD61";
			public const string CodCliCg44 = "PD68_CODCLI_CG44";
			public const string CodDestinMg22 = "PD68_CODDESTIN_MG22";
			public const string CodiceivaCg28 = "PD68_CODICEIVA_CG28";
			public const string CodProg = "PD68_CODPROG";
			public const string Descrprog = "PD68_DESCRPROG";
			public const string DittaCg18 = "PD68_DITTA_CG18";
			public const string Pd68Guid = "PD68_GUID";
			public const string RagsocCg16 = "PD68_RAGSOC_CG16";
			public const string TipoPd1d = "PD68_TIPO_PD1D";
			public const string Tipoprog = "PD68_TIPOPROG";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class ProgettoPDKey : BaseKey
		{
			public ProgettoPDKey() : base()
			{
			}

			public ProgettoPDKey(ProgettoPD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String CodProg
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ProgettoPD)this.EntityOwner).CodProg;
					return _codProg;
				}
				set
				{
					this._codProg = value;
					if (this.EntityOwner != null)
						((ProgettoPD)this.EntityOwner).CodProg = value;
				}
			}
			private System.String _codProg;

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ProgettoPD)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((ProgettoPD)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;
		}
	}
}
