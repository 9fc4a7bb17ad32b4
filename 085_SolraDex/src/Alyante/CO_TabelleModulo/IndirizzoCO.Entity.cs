namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// An address of a general registry record (CG1J), with its types (TipologieIndirizzi); while attached
	/// it takes the registry code of its parent.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(IndirizzoCO_Validations))]
	public class IndirizzoCO : BaseOriginalValueTrackingEntity, IEntityWithTypedKey<IndirizzoCO.IndirizzoCOKey>
	{
		static IndirizzoCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(IndirizzoCO), typeof(IndirizzoCO_Validations)), typeof(IndirizzoCO));
		}

		public IndirizzoCO()
		{
			this.TipologieIndirizzi = new TipologiaIndirizzoCOSet(this);
		}

		/// <summary>
		/// The entity's name, under which the history configuration names its fields.
		/// </summary>
		public const string ElementName = "IndirizzoCO";

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 Id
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
		[WellFormedNumber(10, 0)]
		public System.Int32 CodiceCg16
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Int32)Parent.GetPropertyValue("Codice");
				return _codiceCg16;
			}
			set
			{
				if(!object.Equals(value, _codiceCg16) && Parent == null)
				{
					OnPropertyChanging("CodiceCg16");
					_codiceCg16 = value;
					OnPropertyChanged("CodiceCg16");
				}
				else
					_codiceCg16 = value;
			}
		}

		[DataMember]
		[MaxTextLength(3)]
		public System.String CodLinguaMg52
		{
			get { return _codLinguaMg52; }
			set
			{
				if(!object.Equals(value, _codLinguaMg52))
				{
					OnPropertyChanging("CodLinguaMg52");
					_codLinguaMg52 = value;
					OnPropertyChanged("CodLinguaMg52");
				}
			}
		}

		[DataMember]
		[MaxTextLength(80)]
		public System.String Ragsoc
		{
			get { return _ragsoc; }
			set
			{
				if(!object.Equals(value, _ragsoc))
				{
					OnPropertyChanging("Ragsoc");
					_ragsoc = value;
					OnPropertyChanged("Ragsoc");
				}
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public System.String Via
		{
			get { return _via; }
			set
			{
				if(!object.Equals(value, _via))
				{
					OnPropertyChanging("Via");
					_via = value;
					OnPropertyChanged("Via");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public System.String Numciv
		{
			get { return _numciv; }
			set
			{
				if(!object.Equals(value, _numciv))
				{
					OnPropertyChanging("Numciv");
					_numciv = value;
					OnPropertyChanged("Numciv");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public System.String Cap
		{
			get { return _cap; }
			set
			{
				if(!object.Equals(value, _cap))
				{
					OnPropertyChanging("Cap");
					_cap = value;
					OnPropertyChanged("Cap");
				}
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public System.String Citta
		{
			get { return _citta; }
			set
			{
				if(!object.Equals(value, _citta))
				{
					OnPropertyChanging("Citta");
					_citta = value;
					OnPropertyChanged("Citta");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		[UpperCase()]
		public System.String Pv
		{
			get { return _pv; }
			set
			{
				if(!object.Equals(value, _pv))
				{
					OnPropertyChanging("Pv");
					_pv = value;
					OnPropertyChanged("Pv");
				}
			}
		}

		[DataMember]
		[MaxTextLength(4)]
		public System.String ComanaCg01
		{
			get { return _comanaCg01; }
			set
			{
				if(!object.Equals(value, _comanaCg01))
				{
					OnPropertyChanging("ComanaCg01");
					_comanaCg01 = value;
					OnPropertyChanged("ComanaCg01");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(3, 0)]
		public System.Nullable<System.Decimal> StatoCg07
		{
			get { return _statoCg07; }
			set
			{
				if(!object.Equals(value, _statoCg07))
				{
					OnPropertyChanging("StatoCg07");
					_statoCg07 = value;
					OnPropertyChanged("StatoCg07");
				}
			}
		}

		[DataMember]
		[MaxTextLength(255)]
		public System.String Indirizzocomp
		{
			get { return _indirizzocomp; }
			set
			{
				if(!object.Equals(value, _indirizzocomp))
				{
					OnPropertyChanging("Indirizzocomp");
					_indirizzocomp = value;
					OnPropertyChanged("Indirizzocomp");
				}
			}
		}

		[DataMember]
		[MaxTextLength(255)]
		public System.String Indirizzocomp2
		{
			get { return _indirizzocomp2; }
			set
			{
				if(!object.Equals(value, _indirizzocomp2))
				{
					OnPropertyChanging("Indirizzocomp2");
					_indirizzocomp2 = value;
					OnPropertyChanged("Indirizzocomp2");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public System.String Telefono
		{
			get { return _telefono; }
			set
			{
				if(!object.Equals(value, _telefono))
				{
					OnPropertyChanging("Telefono");
					_telefono = value;
					OnPropertyChanged("Telefono");
				}
			}
		}

		[DataMember]
		[MaxTextLength(255)]
		public System.String Email
		{
			get { return _email; }
			set
			{
				if(!object.Equals(value, _email))
				{
					OnPropertyChanging("Email");
					_email = value;
					OnPropertyChanged("Email");
				}
			}
		}

		private System.Int32 _id;
		private System.Int32 _codiceCg16;
		private System.String _codLinguaMg52;
		private System.String _ragsoc;
		private System.String _via;
		private System.String _numciv;
		private System.String _cap;
		private System.String _citta;
		private System.String _pv;
		private System.String _comanaCg01;
		private System.Nullable<System.Decimal> _statoCg07;
		private System.String _indirizzocomp;
		private System.String _indirizzocomp2;
		private System.String _telefono;
		private System.String _email;

		public new IndirizzoCO.IndirizzoCOKey CurrentKey
		{
			get { return (IndirizzoCO.IndirizzoCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		[DataMember]
		[InternalMultipleRelation()]
		public TipologiaIndirizzoCOSet TipologieIndirizzi
		{
			get
			{
				if(this._tipologieIndirizzi == null)
				{
					this._tipologieIndirizzi = new TipologiaIndirizzoCOSet(this);
					this.AddChildrenCollection(this._tipologieIndirizzi);
				}
				return this._tipologieIndirizzi;
			}
			internal set
			{
				if(!object.Equals(value, this._tipologieIndirizzi))
				{
					OnPropertyChanging("TipologieIndirizzi");
					if (this._tipologieIndirizzi != null) this.RemoveChildrenCollection(this._tipologieIndirizzi);
					this._tipologieIndirizzi = value;
					this.AddChildrenCollection(this._tipologieIndirizzi);
					this.OnPropertyChanged("TipologieIndirizzi");
				}
			}
		}
		private TipologiaIndirizzoCOSet _tipologieIndirizzi;

		private ComuneCO _comuneCO;

		[DataMember]
		[ExternalRelation()]
		public ComuneCO ComuneCO
		{
			get { return _comuneCO; }
			set
			{
				if (!object.Equals(value, _comuneCO))
				{
					OnPropertyChanging("ComuneCO");
					_comuneCO = value;
					if (value != null)
					{
						this.ComanaCg01 = (System.String)ComuneCO.GetPropertyValue("Codice");
					}
					OnPropertyChanged("ComuneCO");
				}
			}
		}

		public void SetExternal_ComuneCO_FromKey(ComuneCO.ComuneCOKey externalKey)
		{
			LoadExternal("ComuneCO", externalKey);
		}

		private StatoEsteroCO _statoEsteroCO;

		[DataMember]
		[ExternalRelation()]
		public StatoEsteroCO StatoEsteroCO
		{
			get { return _statoEsteroCO; }
			set
			{
				if (!object.Equals(value, _statoEsteroCO))
				{
					OnPropertyChanging("StatoEsteroCO");
					_statoEsteroCO = value;
					if (value != null)
					{
						this.StatoCg07 = (System.Decimal)StatoEsteroCO.GetPropertyValue("Codice");
					}
					OnPropertyChanged("StatoEsteroCO");
				}
			}
		}

		public void SetExternal_StatoEsteroCO_FromKey(StatoEsteroCO.StatoEsteroCOKey externalKey)
		{
			LoadExternal("StatoEsteroCO", externalKey);
		}

		[DataMember]
		public AnagraficaGeneraleCO Parent
		{
			get { return ((IEntity)this).ParentEntity as AnagraficaGeneraleCO; }
			internal set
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
			var other = (IndirizzoCO)obj;
			if (!object.Equals(this.Id, other.Id)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<IndirizzoCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Id.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<IndirizzoCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(IndirizzoCO obj, IndirizzoCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(IndirizzoCO obj, IndirizzoCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new IndirizzoCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new IndirizzoCOKey((IndirizzoCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "IndirizzoCO";
			public const string EntitySetName = "IndirizzoCOSet";

			public const string Id = "Id";
			public const string CodiceCg16 = "CodiceCg16";
			public const string CodLinguaMg52 = "CodLinguaMg52";
			public const string Ragsoc = "Ragsoc";
			public const string Via = "Via";
			public const string Numciv = "Numciv";
			public const string Cap = "Cap";
			public const string Citta = "Citta";
			public const string Pv = "Pv";
			public const string ComanaCg01 = "ComanaCg01";
			public const string StatoCg07 = "StatoCg07";
			public const string Indirizzocomp = "Indirizzocomp";
			public const string Indirizzocomp2 = "Indirizzocomp2";
			public const string Telefono = "Telefono";
			public const string Email = "Email";
			public const string TipologieIndirizzi = "TipologieIndirizzi";
			public const string ComuneCO = "ComuneCO";
			public const string StatoEsteroCO = "StatoEsteroCO";
			public const string Parent = "Parent";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG1J_INDIRIZZI";

			public const string Id = "CG1J_ID";
			public const string CodiceCg16 = "CG1J_CODICE_CG16";
			public const string CodLinguaMg52 = "CG1J_CODLINGUA_MG52";
			public const string Ragsoc = "CG1J_RAGSOC";
			public const string Via = "CG1J_VIA";
			public const string Numciv = "CG1J_NUMCIV";
			public const string Cap = "CG1J_CAP";
			public const string Citta = "CG1J_CITTA";
			public const string Pv = "CG1J_PV";
			public const string ComanaCg01 = "CG1J_COMANA_CG01";
			public const string StatoCg07 = "CG1J_STATO_CG07";
			public const string Indirizzocomp = "CG1J_INDIRIZZOCOMP";
			public const string Indirizzocomp2 = "CG1J_INDIRIZZOCOMP2";
			public const string Telefono = "CG1J_TELEFONO";
			public const string Email = "CG1J_EMAIL";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class IndirizzoCOKey : BaseKey
		{
			public IndirizzoCOKey() : base()
			{
			}

			public IndirizzoCOKey(IndirizzoCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 Id
			{
				get
				{
					if (this.EntityOwner != null)
						return ((IndirizzoCO)this.EntityOwner).Id;
					return _id;
				}
				set
				{
					this._id = value;
					if (this.EntityOwner != null)
						((IndirizzoCO)this.EntityOwner).Id = value;
				}
			}
			private System.Int32 _id;

		}
	}
}
