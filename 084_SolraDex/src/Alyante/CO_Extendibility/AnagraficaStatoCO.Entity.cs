namespace SolraDex.Alyante.CO_Extendibility
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A workflow state of the state registry, stored in CO4C_STATI. StatoAttualeCO points at it through
	/// Anagrafica and copies its Idstato.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(AnagraficaStatoCO_Validations))]
	public class AnagraficaStatoCO : BaseEntity, IEntityWithTypedKey<AnagraficaStatoCO.AnagraficaStatoCOKey>
	{
		static AnagraficaStatoCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaStatoCO), typeof(AnagraficaStatoCO_Validations)), typeof(AnagraficaStatoCO));
		}

		public AnagraficaStatoCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		public System.Int16 Idstato
		{
			get { return _idstato; }
			set
			{
				if(!object.Equals(value, _idstato))
				{
					OnPropertyChanging("Idstato");
					_idstato = value;
					OnPropertyChanged("Idstato");
				}
			}
		}

		[DataMember]
		[MaxTextLength(80)]
		public System.String Descrizione
		{
			get { return _descrizione; }
			set
			{
				if(!object.Equals(value, _descrizione))
				{
					OnPropertyChanging("Descrizione");
					_descrizione = value;
					OnPropertyChanged("Descrizione");
				}
			}
		}

		[DataMember]
		public System.Byte Indtipostato
		{
			get { return _indtipostato; }
			set
			{
				if(!object.Equals(value, _indtipostato))
				{
					OnPropertyChanging("Indtipostato");
					_indtipostato = value;
					OnPropertyChanged("Indtipostato");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Int16> Seq
		{
			get { return _seq; }
			set
			{
				if(!object.Equals(value, _seq))
				{
					OnPropertyChanging("Seq");
					_seq = value;
					OnPropertyChanged("Seq");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Int32> Colore
		{
			get { return _colore; }
			set
			{
				if(!object.Equals(value, _colore))
				{
					OnPropertyChanging("Colore");
					_colore = value;
					OnPropertyChanged("Colore");
				}
			}
		}

		[DataMember]
		public System.Int16 Flgdefault
		{
			get { return _flgdefault; }
			set
			{
				if(!object.Equals(value, _flgdefault))
				{
					OnPropertyChanging("Flgdefault");
					_flgdefault = value;
					OnPropertyChanged("Flgdefault");
				}
			}
		}

		private System.Int16 _idstato;
		private System.String _descrizione;
		private System.Byte _indtipostato;
		private System.Nullable<System.Int16> _seq;
		private System.Nullable<System.Int32> _colore;
		private System.Int16 _flgdefault;

		public new AnagraficaStatoCO.AnagraficaStatoCOKey CurrentKey
		{
			get { return (AnagraficaStatoCO.AnagraficaStatoCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (AnagraficaStatoCO)obj;
			if (!object.Equals(this.Idstato, other.Idstato)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AnagraficaStatoCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Idstato.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<AnagraficaStatoCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AnagraficaStatoCO obj, AnagraficaStatoCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AnagraficaStatoCO obj, AnagraficaStatoCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new AnagraficaStatoCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AnagraficaStatoCOKey((AnagraficaStatoCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "AnagraficaStatoCO";
			public const string EntitySetName = "AnagraficaStatoCOSet";

			public const string Idstato = "Idstato";
			public const string Descrizione = "Descrizione";
			public const string Indtipostato = "Indtipostato";
			public const string Seq = "Seq";
			public const string Colore = "Colore";
			public const string Flgdefault = "Flgdefault";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CO4C_STATI";

			public const string Idstato = "CO4C_IDSTATO";
			public const string Descrizione = "CO4C_DESCRIZIONE";
			public const string Indtipostato = "CO4C_INDTIPOSTATO";
			public const string Seq = "CO4C_SEQ";
			public const string Colore = "CO4C_COLORE";
			public const string Flgdefault = "CO4C_FLGDEFAULT";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class AnagraficaStatoCOKey : BaseKey
		{
			public AnagraficaStatoCOKey() : base()
			{
			}

			public AnagraficaStatoCOKey(AnagraficaStatoCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int16 Idstato
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AnagraficaStatoCO)this.EntityOwner).Idstato;
					return _idstato;
				}
				set
				{
					this._idstato = value;
					if (this.EntityOwner != null)
						((AnagraficaStatoCO)this.EntityOwner).Idstato = value;
				}
			}
			private System.Int16 _idstato;

		}
	}
}
