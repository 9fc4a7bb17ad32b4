namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The registration header (CO99_MASTERDOC) that documents share through NumregCo99: who created and
	/// last changed the registration, with their groups.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(MasterRegistrazioneCO_Validations))]
	public class MasterRegistrazioneCO : BaseEntity, IEntityWithTypedKey<MasterRegistrazioneCO.MasterRegistrazioneCOKey>
	{
		static MasterRegistrazioneCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(MasterRegistrazioneCO), typeof(MasterRegistrazioneCO_Validations)), typeof(MasterRegistrazioneCO));
		}

		public MasterRegistrazioneCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(12, 0)]
		public System.Decimal Numreg
		{
			get { return _numreg; }
			set
			{
				if(!object.Equals(value, _numreg))
				{
					OnPropertyChanging("Numreg");
					_numreg = value;
					OnPropertyChanged("Numreg");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public System.String Utentecre
		{
			get { return _utentecre; }
			set
			{
				if(!object.Equals(value, _utentecre))
				{
					OnPropertyChanging("Utentecre");
					_utentecre = value;
					OnPropertyChanged("Utentecre");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public System.String Gruppocre
		{
			get { return _gruppocre; }
			set
			{
				if(!object.Equals(value, _gruppocre))
				{
					OnPropertyChanging("Gruppocre");
					_gruppocre = value;
					OnPropertyChanged("Gruppocre");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Datacre
		{
			get { return _datacre; }
			set
			{
				if(!object.Equals(value, _datacre))
				{
					OnPropertyChanging("Datacre");
					_datacre = value;
					OnPropertyChanged("Datacre");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public System.String Utentevar
		{
			get { return _utentevar; }
			set
			{
				if(!object.Equals(value, _utentevar))
				{
					OnPropertyChanging("Utentevar");
					_utentevar = value;
					OnPropertyChanged("Utentevar");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public System.String Gruppovar
		{
			get { return _gruppovar; }
			set
			{
				if(!object.Equals(value, _gruppovar))
				{
					OnPropertyChanging("Gruppovar");
					_gruppovar = value;
					OnPropertyChanged("Gruppovar");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Datavar
		{
			get { return _datavar; }
			set
			{
				if(!object.Equals(value, _datavar))
				{
					OnPropertyChanging("Datavar");
					_datavar = value;
					OnPropertyChanged("Datavar");
				}
			}
		}

		private System.Decimal _numreg;
		private System.String _utentecre;
		private System.String _gruppocre;
		private System.Nullable<System.DateTime> _datacre;
		private System.String _utentevar;
		private System.String _gruppovar;
		private System.Nullable<System.DateTime> _datavar;

		public new MasterRegistrazioneCO.MasterRegistrazioneCOKey CurrentKey
		{
			get { return (MasterRegistrazioneCO.MasterRegistrazioneCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (MasterRegistrazioneCO)obj;
			if (!object.Equals(this.Numreg, other.Numreg)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<MasterRegistrazioneCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Numreg.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<MasterRegistrazioneCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(MasterRegistrazioneCO obj, MasterRegistrazioneCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(MasterRegistrazioneCO obj, MasterRegistrazioneCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new MasterRegistrazioneCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new MasterRegistrazioneCOKey((MasterRegistrazioneCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "MasterRegistrazioneCO";
			public const string EntitySetName = "MasterRegistrazioneCOSet";

			public const string Numreg = "Numreg";
			public const string Utentecre = "Utentecre";
			public const string Gruppocre = "Gruppocre";
			public const string Datacre = "Datacre";
			public const string Utentevar = "Utentevar";
			public const string Gruppovar = "Gruppovar";
			public const string Datavar = "Datavar";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CO99_MASTERDOC";

			public const string Numreg = "CO99_NUMREG";
			public const string Utentecre = "CO99_UTENTECRE";
			public const string Gruppocre = "CO99_GRUPPOCRE";
			public const string Datacre = "CO99_DATACRE";
			public const string Utentevar = "CO99_UTENTEVAR";
			public const string Gruppovar = "CO99_GRUPPOVAR";
			public const string Datavar = "CO99_DATAVAR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class MasterRegistrazioneCOKey : BaseKey
		{
			public MasterRegistrazioneCOKey() : base()
			{
			}

			public MasterRegistrazioneCOKey(MasterRegistrazioneCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal Numreg
			{
				get
				{
					if (this.EntityOwner != null)
						return ((MasterRegistrazioneCO)this.EntityOwner).Numreg;
					return _numreg;
				}
				set
				{
					this._numreg = value;
					if (this.EntityOwner != null)
						((MasterRegistrazioneCO)this.EntityOwner).Numreg = value;
				}
			}
			private System.Decimal _numreg;

		}
	}
}
