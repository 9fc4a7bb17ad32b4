namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A snapshot of a general registry record stored as XML (CG1LXMLDATA, the AnagStoUtils.Anagrafica
	/// model) with the end of its validity.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(AnagGenStoricoCO_Validations))]
	public class AnagGenStoricoCO : BaseEntity, IEntityWithTypedKey<AnagGenStoricoCO.AnagGenStoricoCOKey>
	{
		static AnagGenStoricoCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagGenStoricoCO), typeof(AnagGenStoricoCO_Validations)), typeof(AnagGenStoricoCO));
		}

		public AnagGenStoricoCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		public System.Int32 CG1LCodice
		{
			get { return _cG1LCodice; }
			set
			{
				if(!object.Equals(value, _cG1LCodice))
				{
					OnPropertyChanging("CG1LCodice");
					_cG1LCodice = value;
					OnPropertyChanged("CG1LCodice");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		public System.DateTime CG1LDATAFINEVAL
		{
			get { return _cG1LDATAFINEVAL; }
			set
			{
				if(!object.Equals(value, _cG1LDATAFINEVAL))
				{
					OnPropertyChanging("CG1LDATAFINEVAL");
					_cG1LDATAFINEVAL = value;
					OnPropertyChanged("CG1LDATAFINEVAL");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> CG1LDATACRE
		{
			get { return _cG1LDATACRE; }
			set
			{
				if(!object.Equals(value, _cG1LDATACRE))
				{
					OnPropertyChanging("CG1LDATACRE");
					_cG1LDATACRE = value;
					OnPropertyChanged("CG1LDATACRE");
				}
			}
		}

		[DataMember]
		[MaxTextLength(255)]
		public System.String CG1LNOTE
		{
			get { return _cG1LNOTE; }
			set
			{
				if(!object.Equals(value, _cG1LNOTE))
				{
					OnPropertyChanging("CG1LNOTE");
					_cG1LNOTE = value;
					OnPropertyChanged("CG1LNOTE");
				}
			}
		}

		[DataMember]
		public System.Int16 CG1LFLGFROMTP
		{
			get { return _cG1LFLGFROMTP; }
			set
			{
				if(!object.Equals(value, _cG1LFLGFROMTP))
				{
					OnPropertyChanging("CG1LFLGFROMTP");
					_cG1LFLGFROMTP = value;
					OnPropertyChanged("CG1LFLGFROMTP");
				}
			}
		}

		[DataMember]
		public System.String CG1LXMLDATA
		{
			get { return _cG1LXMLDATA; }
			set
			{
				if(!object.Equals(value, _cG1LXMLDATA))
				{
					OnPropertyChanging("CG1LXMLDATA");
					_cG1LXMLDATA = value;
					OnPropertyChanged("CG1LXMLDATA");
				}
			}
		}

		private System.Int32 _cG1LCodice;
		private System.DateTime _cG1LDATAFINEVAL;
		private System.Nullable<System.DateTime> _cG1LDATACRE;
		private System.String _cG1LNOTE;
		private System.Int16 _cG1LFLGFROMTP;
		private System.String _cG1LXMLDATA;

		public new AnagGenStoricoCO.AnagGenStoricoCOKey CurrentKey
		{
			get { return (AnagGenStoricoCO.AnagGenStoricoCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (AnagGenStoricoCO)obj;
			if (!object.Equals(this.CG1LCodice, other.CG1LCodice)) return false;
			if (!object.Equals(this.CG1LDATAFINEVAL, other.CG1LDATAFINEVAL)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AnagGenStoricoCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.CG1LCodice.GetHashCode() ^ this.CG1LDATAFINEVAL.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<AnagGenStoricoCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AnagGenStoricoCO obj, AnagGenStoricoCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AnagGenStoricoCO obj, AnagGenStoricoCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new AnagGenStoricoCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AnagGenStoricoCOKey((AnagGenStoricoCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "AnagGenStoricoCO";
			public const string EntitySetName = "AnagGenStoricoCOSet";

			public const string CG1LCodice = "CG1LCodice";
			public const string CG1LDATAFINEVAL = "CG1LDATAFINEVAL";
			public const string CG1LDATACRE = "CG1LDATACRE";
			public const string CG1LNOTE = "CG1LNOTE";
			public const string CG1LFLGFROMTP = "CG1LFLGFROMTP";
			public const string CG1LXMLDATA = "CG1LXMLDATA";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG1L_ANAGSTORICO";

			public const string CG1LCodice = "CG1L_CODICE";
			public const string CG1LDATAFINEVAL = "CG1L_DATAFINEVAL";
			public const string CG1LDATACRE = "CG1L_DATACRE";
			public const string CG1LNOTE = "CG1L_NOTE";
			public const string CG1LFLGFROMTP = "CG1L_FLGFROMTP";
			public const string CG1LXMLDATA = "CG1L_XMLDATA";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class AnagGenStoricoCOKey : BaseKey
		{
			public AnagGenStoricoCOKey() : base()
			{
			}

			public AnagGenStoricoCOKey(AnagGenStoricoCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 CG1LCodice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AnagGenStoricoCO)this.EntityOwner).CG1LCodice;
					return _cG1LCodice;
				}
				set
				{
					this._cG1LCodice = value;
					if (this.EntityOwner != null)
						((AnagGenStoricoCO)this.EntityOwner).CG1LCodice = value;
				}
			}
			private System.Int32 _cG1LCodice;

			[DataMember]
			public System.DateTime CG1LDATAFINEVAL
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AnagGenStoricoCO)this.EntityOwner).CG1LDATAFINEVAL;
					return _cG1LDATAFINEVAL;
				}
				set
				{
					this._cG1LDATAFINEVAL = value;
					if (this.EntityOwner != null)
						((AnagGenStoricoCO)this.EntityOwner).CG1LDATAFINEVAL = value;
				}
			}
			private System.DateTime _cG1LDATAFINEVAL;

		}
	}
}
