namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// One version of a general registry record, read from the history view: the record as it was between
	/// DINIVAL (excluded) and DFINEVAL (included).
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(VAnagraficaGeneraleCO_Validations))]
	public class VAnagraficaGeneraleCO : BaseEntity, IEntityWithTypedKey<VAnagraficaGeneraleCO.VAnagraficaGeneraleCOKey>
	{
		static VAnagraficaGeneraleCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(VAnagraficaGeneraleCO), typeof(VAnagraficaGeneraleCO_Validations)), typeof(VAnagraficaGeneraleCO));
		}

		public VAnagraficaGeneraleCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		public System.Int32 Codice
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
		[Mandatory()]
		public System.DateTime DINIVAL
		{
			get { return _dINIVAL; }
			set
			{
				if(!object.Equals(value, _dINIVAL))
				{
					OnPropertyChanging("DINIVAL");
					_dINIVAL = value;
					OnPropertyChanged("DINIVAL");
				}
			}
		}

		[DataMember]
		public System.DateTime DFINEVAL
		{
			get { return _dFINEVAL; }
			set
			{
				if(!object.Equals(value, _dFINEVAL))
				{
					OnPropertyChanging("DFINEVAL");
					_dFINEVAL = value;
					OnPropertyChanged("DFINEVAL");
				}
			}
		}

		[DataMember]
		[MaxTextLength(80)]
		public System.String RagSoAnag
		{
			get { return _ragSoAnag; }
			set
			{
				if(!object.Equals(value, _ragSoAnag))
				{
					OnPropertyChanging("RagSoAnag");
					_ragSoAnag = value;
					OnPropertyChanged("RagSoAnag");
				}
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public System.String IndirizzoCO
		{
			get { return _indirizzoCO; }
			set
			{
				if(!object.Equals(value, _indirizzoCO))
				{
					OnPropertyChanging("IndirizzoCO");
					_indirizzoCO = value;
					OnPropertyChanged("IndirizzoCO");
				}
			}
		}

		private System.Int32 _codice;
		private System.DateTime _dINIVAL;
		private System.DateTime _dFINEVAL;
		private System.String _ragSoAnag;
		private System.String _indirizzoCO;

		public new VAnagraficaGeneraleCO.VAnagraficaGeneraleCOKey CurrentKey
		{
			get { return (VAnagraficaGeneraleCO.VAnagraficaGeneraleCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (VAnagraficaGeneraleCO)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if (!object.Equals(this.DINIVAL, other.DINIVAL)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<VAnagraficaGeneraleCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Codice.GetHashCode() ^ this.DINIVAL.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<VAnagraficaGeneraleCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(VAnagraficaGeneraleCO obj, VAnagraficaGeneraleCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(VAnagraficaGeneraleCO obj, VAnagraficaGeneraleCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new VAnagraficaGeneraleCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new VAnagraficaGeneraleCOKey((VAnagraficaGeneraleCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "VAnagraficaGeneraleCO";
			public const string EntitySetName = "VAnagraficaGeneraleCOSet";

			public const string Codice = "Codice";
			public const string DINIVAL = "DINIVAL";
			public const string DFINEVAL = "DFINEVAL";
			public const string RagSoAnag = "RagSoAnag";
			public const string IndirizzoCO = "IndirizzoCO";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "VCG16_ANAGGENSTO";

			public const string Codice = "CG16_CODICE";
			public const string DINIVAL = "DINIVAL";
			public const string DFINEVAL = "DFINEVAL";
			public const string RagSoAnag = "CG16_RAGSOANAG";
			public const string IndirizzoCO = "CG16_INDIRIZZO";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class VAnagraficaGeneraleCOKey : BaseKey
		{
			public VAnagraficaGeneraleCOKey() : base()
			{
			}

			public VAnagraficaGeneraleCOKey(VAnagraficaGeneraleCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((VAnagraficaGeneraleCO)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((VAnagraficaGeneraleCO)this.EntityOwner).Codice = value;
				}
			}
			private System.Int32 _codice;

			[DataMember]
			public System.DateTime DINIVAL
			{
				get
				{
					if (this.EntityOwner != null)
						return ((VAnagraficaGeneraleCO)this.EntityOwner).DINIVAL;
					return _dINIVAL;
				}
				set
				{
					this._dINIVAL = value;
					if (this.EntityOwner != null)
						((VAnagraficaGeneraleCO)this.EntityOwner).DINIVAL = value;
				}
			}
			private System.DateTime _dINIVAL;

		}
	}
}
