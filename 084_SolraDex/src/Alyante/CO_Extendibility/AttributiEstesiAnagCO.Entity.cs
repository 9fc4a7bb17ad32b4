namespace SolraDex.Alyante.CO_Extendibility
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;

	/// <summary>
	/// The registry of an extended attribute, stored in CO5B_ANAGATTRIBUTI: code, data type, length,
	/// coding, the table field that holds its value, its allowed values (RangeCO) and its descriptions per
	/// language (DescrLinguaCO).
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(AttributiEstesiAnagCO_Validations))]
	public class AttributiEstesiAnagCO : BaseEntity, IAttributiEstesiAnagContract, IEntityWithTypedKey<AttributiEstesiAnagCO.AttributiEstesiAnagCOKey>
	{
		static AttributiEstesiAnagCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttributiEstesiAnagCO), typeof(AttributiEstesiAnagCO_Validations)), typeof(AttributiEstesiAnagCO));
		}

		public AttributiEstesiAnagCO()
		{
			this.RangeCO = new AttributiEstesiRangeCOSet(this);
			this.DescrLinguaCO = new AttributiEstesiAnagLinguaCOSet(this);
		}

		#region Localized Properties Implementation
		// Contract aliases over the stored properties (IAttributiEstesiAnagContract).
		public int Id
		{
			get { return Idattributo; }
			set { Idattributo = value; }
		}
		public string Descrizione
		{
			get { return Descr; }
			set { Descr = value; }
		}
		public short TipoDato
		{
			get { return Indtipodato; }
			set { Indtipodato = value; }
		}
		public Byte? Lunghezza
		{
			get { return Numlung; }
			set { Numlung = value; }
		}
		public short IndicatoreCodifica
		{
			get { return Indcodifica; }
			set { Indcodifica = value; }
		}
		public Byte IndicatoreObbligatorio
		{
			get { return Indobbligatorio; }
			set { Indobbligatorio = value; }
		}
		public Byte IndicatoreDisabilitato
		{
			get { return Inddisabilitato; }
			set { Inddisabilitato = value; }
		}
		public string CampoTabella
		{
			get { return Campotabella; }
			set { Campotabella = value; }
		}
		public System.Collections.Generic.IEnumerable<IAttributiEstesiRangeContract> RangeValori
		{
			get { return System.Linq.Enumerable.Cast<IAttributiEstesiRangeContract>(RangeCO); }
		}
		#endregion

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 Idattributo
		{
			get { return _idattributo; }
			set
			{
				if(!object.Equals(value, _idattributo))
				{
					OnPropertyChanging("Idattributo");
					_idattributo = value;
					OnPropertyChanged("Idattributo");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(10, 0)]
		public System.Nullable<System.Int32> IdgruppoCo5g
		{
			get { return _idgruppoCo5g; }
			set
			{
				if(!object.Equals(value, _idgruppoCo5g))
				{
					OnPropertyChanging("IdgruppoCo5g");
					_idgruppoCo5g = value;
					OnPropertyChanged("IdgruppoCo5g");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 IdtipoCo5a
		{
			get { return _idtipoCo5a; }
			set
			{
				if(!object.Equals(value, _idtipoCo5a))
				{
					OnPropertyChanging("IdtipoCo5a");
					_idtipoCo5a = value;
					OnPropertyChanged("IdtipoCo5a");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(20)]
		public System.String Codice
		{
			get { return _codice; }
			set
			{
				if(!object.Equals(value, _codice))
				{
					OnPropertyChanging("Codice");
					_codice = value;
					OnPropertyChanged("Codice");
				}
			}
		}

		[DataMember]
		[MaxTextLength(255)]
		public System.String Descr
		{
			get { return _descr; }
			set
			{
				if(!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Int32> Sequenza
		{
			get { return _sequenza; }
			set
			{
				if(!object.Equals(value, _sequenza))
				{
					OnPropertyChanging("Sequenza");
					_sequenza = value;
					OnPropertyChanged("Sequenza");
				}
			}
		}

		[DataMember]
		public System.Int16 Indtipodato
		{
			get { return _indtipodato; }
			set
			{
				if(!object.Equals(value, _indtipodato))
				{
					OnPropertyChanging("Indtipodato");
					_indtipodato = value;
					OnPropertyChanged("Indtipodato");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Byte> Numlung
		{
			get { return _numlung; }
			set
			{
				if(!object.Equals(value, _numlung))
				{
					OnPropertyChanging("Numlung");
					_numlung = value;
					OnPropertyChanged("Numlung");
				}
			}
		}

		[DataMember]
		public System.Int16 Indcodifica
		{
			get { return _indcodifica; }
			set
			{
				if(!object.Equals(value, _indcodifica))
				{
					OnPropertyChanging("Indcodifica");
					_indcodifica = value;
					OnPropertyChanged("Indcodifica");
				}
			}
		}

		[DataMember]
		public System.Byte Indobbligatorio
		{
			get { return _indobbligatorio; }
			set
			{
				if(!object.Equals(value, _indobbligatorio))
				{
					OnPropertyChanging("Indobbligatorio");
					_indobbligatorio = value;
					OnPropertyChanged("Indobbligatorio");
				}
			}
		}

		[DataMember]
		public System.Byte Inddisabilitato
		{
			get { return _inddisabilitato; }
			set
			{
				if(!object.Equals(value, _inddisabilitato))
				{
					OnPropertyChanging("Inddisabilitato");
					_inddisabilitato = value;
					OnPropertyChanged("Inddisabilitato");
				}
			}
		}

		[DataMember]
		[MaxTextLength(30)]
		public System.String Campotabella
		{
			get { return _campotabella; }
			set
			{
				if(!object.Equals(value, _campotabella))
				{
					OnPropertyChanging("Campotabella");
					_campotabella = value;
					OnPropertyChanged("Campotabella");
				}
			}
		}

		private System.Int32 _idattributo;
		private System.Nullable<System.Int32> _idgruppoCo5g;
		private System.Int32 _idtipoCo5a;
		private System.String _codice;
		private System.String _descr;
		private System.Nullable<System.Int32> _sequenza;
		private System.Int16 _indtipodato;
		private System.Nullable<System.Byte> _numlung;
		private System.Int16 _indcodifica;
		private System.Byte _indobbligatorio;
		private System.Byte _inddisabilitato;
		private System.String _campotabella;

		public new AttributiEstesiAnagCO.AttributiEstesiAnagCOKey CurrentKey
		{
			get { return (AttributiEstesiAnagCO.AttributiEstesiAnagCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		[DataMember]
		[InternalMultipleRelation()]
		public AttributiEstesiRangeCOSet RangeCO
		{
			get
			{
				if(this._rangeCO == null)
				{
					this._rangeCO = new AttributiEstesiRangeCOSet(this);
					this.AddChildrenCollection(this._rangeCO);
				}
				return this._rangeCO;
			}
			internal set
			{
				if(!object.Equals(value, this._rangeCO))
				{
					OnPropertyChanging("RangeCO");
					if (this._rangeCO != null) this.RemoveChildrenCollection(this._rangeCO);
					this._rangeCO = value;
					this.AddChildrenCollection(this._rangeCO);
					this.OnPropertyChanged("RangeCO");
				}
			}
		}
		private AttributiEstesiRangeCOSet _rangeCO;

		[DataMember]
		[InternalMultipleRelation()]
		public AttributiEstesiAnagLinguaCOSet DescrLinguaCO
		{
			get
			{
				if(this._descrLinguaCO == null)
				{
					this._descrLinguaCO = new AttributiEstesiAnagLinguaCOSet(this);
					this.AddChildrenCollection(this._descrLinguaCO);
				}
				return this._descrLinguaCO;
			}
			internal set
			{
				if(!object.Equals(value, this._descrLinguaCO))
				{
					OnPropertyChanging("DescrLinguaCO");
					if (this._descrLinguaCO != null) this.RemoveChildrenCollection(this._descrLinguaCO);
					this._descrLinguaCO = value;
					this.AddChildrenCollection(this._descrLinguaCO);
					this.OnPropertyChanged("DescrLinguaCO");
				}
			}
		}
		private AttributiEstesiAnagLinguaCOSet _descrLinguaCO;

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (AttributiEstesiAnagCO)obj;
			if (!object.Equals(this.Idattributo, other.Idattributo)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiAnagCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Idattributo.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiAnagCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AttributiEstesiAnagCO obj, AttributiEstesiAnagCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AttributiEstesiAnagCO obj, AttributiEstesiAnagCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new AttributiEstesiAnagCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttributiEstesiAnagCOKey((AttributiEstesiAnagCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "AttributiEstesiAnagCO";
			public const string EntitySetName = "AttributiEstesiAnagCOSet";

			public const string Idattributo = "Idattributo";
			public const string IdgruppoCo5g = "IdgruppoCo5g";
			public const string IdtipoCo5a = "IdtipoCo5a";
			public const string Codice = "Codice";
			public const string Descr = "Descr";
			public const string Sequenza = "Sequenza";
			public const string Indtipodato = "Indtipodato";
			public const string Numlung = "Numlung";
			public const string Indcodifica = "Indcodifica";
			public const string Indobbligatorio = "Indobbligatorio";
			public const string Inddisabilitato = "Inddisabilitato";
			public const string Campotabella = "Campotabella";
			public const string RangeCO = "RangeCO";
			public const string DescrLinguaCO = "DescrLinguaCO";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CO5B_ANAGATTRIBUTI";

			public const string Idattributo = "CO5B_IDATTRIBUTO";
			public const string IdgruppoCo5g = "CO5B_IDGRUPPO_CO5G";
			public const string IdtipoCo5a = "CO5B_IDTIPO_CO5A";
			public const string Codice = "CO5B_CODICE";
			public const string Descr = "CO5B_DESCR";
			public const string Sequenza = "CO5B_SEQUENZA";
			public const string Indtipodato = "CO5B_INDTIPODATO";
			public const string Numlung = "CO5B_NUMLUNG";
			public const string Indcodifica = "CO5B_INDCODIFICA";
			public const string Indobbligatorio = "CO5B_INDOBBLIGATORIO";
			public const string Inddisabilitato = "CO5B_INDDISABILITATO";
			public const string Campotabella = "CO5B_CAMPOTABELLA";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class AttributiEstesiAnagCOKey : BaseKey
		{
			public AttributiEstesiAnagCOKey() : base()
			{
			}

			public AttributiEstesiAnagCOKey(AttributiEstesiAnagCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 Idattributo
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AttributiEstesiAnagCO)this.EntityOwner).Idattributo;
					return _idattributo;
				}
				set
				{
					this._idattributo = value;
					if (this.EntityOwner != null)
						((AttributiEstesiAnagCO)this.EntityOwner).Idattributo = value;
				}
			}
			private System.Int32 _idattributo;

		}
	}
}
